' Stand-in for DotSpatial (FeatureSet.OpenFile), written from this repository's callers.
Namespace DotSpatial.Data

    Partial Public Class FeatureSet
        ''' <summary>Opens a saved feature set; shapefiles are the format the callers save.</summary>
        Public Shared Function OpenFile(fileName As String) As IFeatureSet
            Return Shapefile.OpenFile(fileName)
        End Function
    End Class

End Namespace
