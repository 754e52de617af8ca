' Stand-in for DotSpatial.Data, written from this repository's callers (part 005: the feature list an import reads).
Namespace DotSpatial.Data

    Public Interface IFeatureList
        Inherits System.Collections.Generic.IList(Of IFeature)
    End Interface

    Partial Public Class FeatureList
        Implements IFeatureList
    End Class

End Namespace
