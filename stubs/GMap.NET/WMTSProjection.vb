' Stand-in for GMap.NET (the WMTS tile-matrix projection), written from this repository's callers.
Namespace GMap.NET.GMap.NET.Projections

    ''' <summary>The tile matrix set of a WMTS service: origin, tile size and, per level, matrix size and scale.</summary>
    Public Class WMTSProjection
        Inherits Global.GMap.NET.Projections.MercatorProjection
        Public Property OriginX As Double
        Public Property OriginY As Double
        Public Property TileSizeWidth As Integer = 256
        Public Property TileSizeHeight As Integer = 256
        Public Property MatrixSize As Global.GMap.NET.GSize()
        Public Property ScaleDenominator As Double()
    End Class

End Namespace

Namespace GMap.NET.MapProviders

    Partial Public Class WMTSProvider
        ''' <summary>The provider's tile matrix set, made from its settings.</summary>
        Public Overrides ReadOnly Property Projection As Global.GMap.NET.Projections.MercatorProjection
            Get
                Return New Global.GMap.NET.GMap.NET.Projections.WMTSProjection With {.OriginX = OriginX, .OriginY = OriginY,
                    .TileSizeWidth = TileSizeWidth, .TileSizeHeight = TileSizeHeight, .MatrixSize = MatrixSize, .ScaleDenominator = ScaleDenominator}
            End Get
        End Property
    End Class

End Namespace
