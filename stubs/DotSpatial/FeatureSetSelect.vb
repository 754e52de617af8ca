' Stand-in for DotSpatial, written from this repository's callers (part 002 map files); not the vendor's code.

Namespace DotSpatial.Data
    Partial Public Interface IFeatureSet
        ''' <summary>The features whose bounds touch the region.</summary>
        Function [Select](region As Extent) As List(Of IFeature)
    End Interface

    Partial Public Class FeatureSet
        Private Function IFeatureSet_Select(region As Extent) As List(Of IFeature) Implements IFeatureSet.Select
            Return [Select](region)
        End Function
    End Class
End Namespace
