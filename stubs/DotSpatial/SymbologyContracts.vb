' Stand-in for the DotSpatial library (symbology and map-layer contracts), written from this repository's callers.
Imports System.ComponentModel
Imports System.Drawing
Imports NetTopologySuite.Geometries

Namespace DotSpatial.Serialization

    ''' <summary>Marks a member the project file keeps; Name is the key it is stored under.</summary>
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field, AllowMultiple:=False)>
    Public Class SerializeAttribute
        Inherits Attribute
        Public ReadOnly Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace

Namespace DotSpatial.Symbology

    Public Enum SymbolMode
        Symbol
        GroupSymbol
        Checkbox
        None
    End Enum

    Public Enum LegendType
        Scheme
        Group
        Layer
        Symbol
        Custom
    End Enum

    Public Enum DynamicVisibilityMode
        ZoomedIn
        ZoomedOut
    End Enum

    Public Enum SelectionMode
        IntersectsExtent
        Intersects
        Contains
        Within
    End Enum

    Public Enum ClearStates
        [False]
        [True]
        Ignore
    End Enum

    Public Class EnvelopeArgs
        Inherits EventArgs
        Public ReadOnly Property Envelope As Envelope
        Public Sub New(envelope As Envelope)
            Me.Envelope = envelope
        End Sub
    End Class

    Public Class LayerSelectedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Layer As ILayer
        Public ReadOnly Property IsSelected As Boolean
        Public Sub New(layer As ILayer, selected As Boolean)
            Me.Layer = layer
            IsSelected = selected
        End Sub
    End Class

    Public Class SymbologyMenuItem
        Public Property Name As String
        Public Property Image As Image
        Public Property ClickHandler As EventHandler
        Public ReadOnly Property MenuItems As New List(Of SymbologyMenuItem)
        Public Sub New(name As String, clickHandler As EventHandler)
            Me.Name = name
            Me.ClickHandler = clickHandler
        End Sub
    End Class

    Public Interface IFrame
        Property ViewExtents As DotSpatial.Data.Extent
        Property SmoothingMode As System.Drawing.Drawing2D.SmoothingMode
    End Interface

    Public Interface ICopyProperties
        Sub CopyProperties(Other As Object)
    End Interface

    Public Interface IMatchable
        Function Matches(Other As IMatchable, ByRef MismatchedProperties As List(Of String)) As Boolean
    End Interface

    Public Interface IRandomizable
        Sub Randomize(generator As Random)
    End Interface

    Public Interface ICloneable
        Inherits System.ICloneable
    End Interface

    Public Interface IDescriptor
        Inherits IRandomizable, IMatchable, ICopyProperties, ICloneable
    End Interface

    Public Interface ISymbologyElement
        Property Checked As Boolean
        Property ContextMenuItems As List(Of SymbologyMenuItem)
    End Interface

    Public Interface IDrawnItem
        Event Invalidated As EventHandler
        ReadOnly Property InvalidRegion As DotSpatial.Data.Extent
        Sub Invalidate()
    End Interface

    Public Interface IPrintLegendItem
        Sub PrintLegendItem(g As Graphics, font As Font, fontColor As Color, maxExtent As SizeF)
    End Interface

    Public Interface ILegendItem
        Inherits ISymbologyElement, IDrawnItem, IPrintLegendItem
        Event ItemChanged As EventHandler
        Event RemoveItem As EventHandler
        Event EnvelopeChanged As EventHandler(Of EnvelopeArgs)
        Event VisibleChanged As EventHandler
        Event ShowProperties As HandledEventHandler
        Property IsVisible As Boolean
        Property LegendText As String
        Property LegendTextReadOnly As Boolean
        ReadOnly Property LegendType As LegendType
        Property LegendItemVisible As Boolean
        ReadOnly Property LegendItems As IEnumerable(Of ILegendItem)
        Property IsSelected As Boolean
        Property IsExpanded As Boolean
        Function GetParentItem() As ILegendItem
        Sub SetParentItem(value As ILegendItem)
        Function CanReceiveItem(item As ILegendItem) As Boolean
        Sub LegendSymbolPainted(g As Graphics, box As Rectangle)
        Function GetLegendSymbolSize() As Size
    End Interface

    Public Interface ISelectable
        Event SelectionChanged As EventHandler
        Function ClearSelection(ByRef affectedArea As Envelope, force As Boolean) As Boolean
        Function InvertSelection(tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope) As Boolean
        Function [Select](tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope, clear As ClearStates) As Boolean
        Function UnSelect(tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope) As Boolean
    End Interface

    Public Interface ISpatialData
        Inherits IDrawnItem
        Property ProgressHandler As DotSpatial.Data.IProgressHandler
        Property DataSet As DotSpatial.Data.IDataSet
        ReadOnly Property CanReproject As Boolean
        Property Projection As DotSpatial.Projections.ProjectionInfo
        Property ProjectionString As String
        ReadOnly Property IsDisposeLocked As Boolean
        Sub LockDispose()
        Sub UnlockDispose()
        Sub Reproject(targetProjection As DotSpatial.Projections.ProjectionInfo)
        Overloads Sub Invalidate(region As DotSpatial.Data.Extent)
    End Interface

    Public Interface ILayer
        Inherits ILegendItem, ISelectable, ISpatialData, IDescriptor, IDisposable
        Event ZoomToLayer As EventHandler(Of EnvelopeArgs)
        Event LayerSelected As EventHandler(Of LayerSelectedEventArgs)
        Event FinishedLoading As EventHandler
        Property Key As String
        Property MapFrame As IFrame
        Property DynamicVisibilityMode As DynamicVisibilityMode
        Property UseDynamicVisibility As Boolean
        Property SelectionEnabled As Boolean
        Property DynamicVisibilityWidth As Double
        ReadOnly Property Extent As DotSpatial.Data.Extent
        ReadOnly Property IsInitialized As Boolean
        ReadOnly Property LegendSymbolMode As SymbolMode
        Function VisibleAtExtent(geographicExtent As DotSpatial.Data.Extent) As Boolean
    End Interface

End Namespace

Namespace DotSpatial.Controls

    ''' <summary>What a map hands a layer to draw: the device, the pixel rectangle and the geographic window.</summary>
    Public Class MapArgs
        Public Property Device As Graphics
        Public Property ImageRectangle As Rectangle
        Public Property GeographicExtents As DotSpatial.Data.Extent

        Public Sub New(imageRectangle As Rectangle, geographicExtents As DotSpatial.Data.Extent, device As Graphics)
            Me.ImageRectangle = imageRectangle
            Me.GeographicExtents = geographicExtents
            Me.Device = device
        End Sub

        Public ReadOnly Property MinX As Double
            Get
                Return GeographicExtents.MinX
            End Get
        End Property

        Public ReadOnly Property MaxY As Double
            Get
                Return GeographicExtents.MaxY
            End Get
        End Property

        Public ReadOnly Property Dx As Double
            Get
                Return If(GeographicExtents.Width = 0, 0, ImageRectangle.Width / GeographicExtents.Width)
            End Get
        End Property

        Public ReadOnly Property Dy As Double
            Get
                Return If(GeographicExtents.Height = 0, 0, ImageRectangle.Height / GeographicExtents.Height)
            End Get
        End Property

        ''' <summary>Turns a geographic coordinate into a pixel point of the image rectangle.</summary>
        Public Function ProjToPixel(location As Coordinate) As System.Drawing.Point
            Dim x As Double = ImageRectangle.X + (location.X - MinX) * Dx
            Dim y As Double = ImageRectangle.Y + (MaxY - location.Y) * Dy
            Return New System.Drawing.Point(CInt(Math.Round(x)), CInt(Math.Round(y)))
        End Function
    End Class

    Public Interface IMapLayer
        Inherits DotSpatial.Symbology.ILayer
        Sub DrawRegions(args As MapArgs, regions As List(Of DotSpatial.Data.Extent), selected As Boolean)
    End Interface

End Namespace
