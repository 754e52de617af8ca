' Stand-in for DotSpatial (feature envelope/shape access and adding ready features, as used by NORNERIO.Standard.GIS clsRaster), written from this repository's callers.
Imports System.Runtime.CompilerServices
Imports NetTopologySuite.Geometries

Namespace DotSpatial.Data

    Partial Public Class FeatureSet
        ''' <summary>Adds a ready feature (with its geometry) to the set; its attribute row joins the set's table.</summary>
        Public Function AddFeature(feature As IFeature) As IFeature
            If FeatureType = FeatureType.Unspecified Then FeatureType = feature.FeatureType
            Features.Add(feature)
            Return feature
        End Function
    End Class

End Namespace

Namespace DotSpatial.NTSExtension

    Public Module FeatureExtensions
        <Extension()>
        Public Function Envelope(feature As DotSpatial.Data.IFeature) As Envelope
            Return If(feature.Geometry Is Nothing, Nothing, feature.Geometry.EnvelopeInternal)
        End Function

        <Extension()>
        Public Function ToShape(feature As DotSpatial.Data.IFeature) As DotSpatial.Data.Shape
            Return New DotSpatial.Data.Shape(feature.Geometry)
        End Function
    End Module

    Public Module EnvelopeExt
        <Extension()>
        Public Function Minimum(env As Envelope) As Coordinate
            Return New Coordinate(env.MinX, env.MinY)
        End Function

        <Extension()>
        Public Function Maximum(env As Envelope) As Coordinate
            Return New Coordinate(env.MaxX, env.MaxY)
        End Function

        <Extension()>
        Public Function Minimum(geometry As Geometry) As Coordinate
            Return geometry.EnvelopeInternal.Minimum()
        End Function

        <Extension()>
        Public Function Maximum(geometry As Geometry) As Coordinate
            Return geometry.EnvelopeInternal.Maximum()
        End Function
    End Module

End Namespace
