' Stand-in additions for DotSpatial used by 009 frmMap (scanned map images as a background layer, picture
' symbols and the symbolizer setters), written from that form's calls.
Imports System.Drawing
Imports System.Runtime.CompilerServices

Namespace DotSpatial.Data

    ''' <summary>A geographic box laid over a raster of the given rows and columns.</summary>
    Public Class RasterBounds
        Public Property NumRows As Integer
        Public Property NumColumns As Integer
        Public Property Extent As Extent
        Public Sub New(numRows As Integer, numColumns As Integer, bounds As Extent)
            Me.NumRows = numRows : Me.NumColumns = numColumns : Extent = bounds
        End Sub
    End Class

    ''' <summary>A georeferenced picture.</summary>
    Public MustInherit Class ImageData
        Public Property Projection As DotSpatial.Projections.ProjectionInfo
        Public Property Bounds As RasterBounds
        Public MustOverride Function GetBitmap() As Bitmap
    End Class

    ''' <summary>What a layer's data set offers when it is a feature set (the layer hands it on as IDataSet).</summary>
    Public Module DataSetExtensions
        <Extension>
        Public Function NumRows(ds As IDataSet) As Integer
            Return CType(ds, IFeatureSet).Features.Count
        End Function
        <Extension>
        Public Function AddFeature(ds As IDataSet, geometry As NetTopologySuite.Geometries.Geometry) As IFeature
            Return CType(ds, IFeatureSet).AddFeature(geometry)
        End Function
    End Module

    ''' <summary>A georeferenced picture kept in memory.</summary>
    Public Class InRamImageData
        Inherits ImageData
        Private ReadOnly _Bitmap As Bitmap
        Public Sub New(image As Image)
            _Bitmap = New Bitmap(image)
        End Sub
        Public Overrides Function GetBitmap() As Bitmap
            Return _Bitmap
        End Function
    End Class

End Namespace

Namespace DotSpatial.Controls

    ''' <summary>A map layer that draws a georeferenced picture into its box.</summary>
    Public Class MapImageLayer
        Inherits DotSpatial.Symbology.Layer
        Public ReadOnly Property Image As DotSpatial.Data.ImageData
        Public Sub New(image As DotSpatial.Data.ImageData)
            Me.Image = image
            Projection = image.Projection
        End Sub
        Public Overrides ReadOnly Property Extent As DotSpatial.Data.Extent
            Get
                Return Image.Bounds.Extent
            End Get
        End Property
        Public Overrides Sub DrawRegions(args As MapArgs, regions As List(Of DotSpatial.Data.Extent), selected As Boolean)
            If selected OrElse args.Device Is Nothing Then Return
            Dim e = Extent
            Dim tl = args.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(e.MinX, e.MaxY))
            Dim br = args.ProjToPixel(New NetTopologySuite.Geometries.Coordinate(e.MaxX, e.MinY))
            args.Device.DrawImage(Image.GetBitmap(), Rectangle.FromLTRB(tl.X, tl.Y, br.X, br.Y))
        End Sub
    End Class

    Public Module MapLayerCollectionExtensions
        ''' <summary>Keeps the layers from being disposed while they are moved between places.</summary>
        <Extension>
        Public Sub LockDispose(layers As MapLayerCollection)
            For Each l In layers.OfType(Of DotSpatial.Symbology.Layer)()
                l.LockDispose()
            Next
        End Sub
        <Extension>
        Public Sub UnlockDispose(layers As MapLayerCollection)
            For Each l In layers.OfType(Of DotSpatial.Symbology.Layer)()
                l.UnlockDispose()
            Next
        End Sub
    End Module

End Namespace

Namespace DotSpatial.Symbology

    ''' <summary>A point symbol drawn as a picture.</summary>
    Public Class PictureSymbol
        Implements ISymbol
        Public Property Image As Image
        Public Property Size As Size2D Implements ISymbol.Size
        Public Sub New(image As Image)
            Me.Image = image
            Size = New Size2D(If(image Is Nothing, 16, image.Width), If(image Is Nothing, 16, image.Height))
        End Sub
    End Class

    Public Module SymbolizerExtensions
        <Extension>
        Public Sub SetFillColor(s As LineSymbolizer, color As Color)
            s.Color = color
        End Sub
        <Extension>
        Public Sub SetWidth(s As LineSymbolizer, width As Double)
            s.Width = width
        End Sub
        <Extension>
        Public Sub SetOutline(s As PointSymbolizer, color As Color, width As Double)
            For Each sym In s.Symbols.OfType(Of SimpleSymbol)()
                sym.UseOutline = True : sym.OutlineColor = color : sym.OutlineWidth = width
            Next
        End Sub
        <Extension>
        Public Sub SetSize(s As PointSymbolizer, size As Size2D)
            For Each sym In s.Symbols
                sym.Size = size
            Next
        End Sub
        ''' <summary>Gives the layer the symbolizer of one of its shapes (the plain renderer draws a layer in one style).</summary>
        <Extension>
        Public Sub SetShapeSymbolizer(layer As IFeatureLayer, index As Integer, symbolizer As FeatureSymbolizer)
            Dim l = TryCast(layer, FeatureLayer)
            If l IsNot Nothing Then l.Symbolizer = symbolizer
        End Sub
    End Module

End Namespace
