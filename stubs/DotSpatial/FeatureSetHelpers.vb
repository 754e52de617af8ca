' Stand-in for DotSpatial.Data (feature-set helpers the desktop GIS calls), written from this repository's callers.
Imports NetTopologySuite.Geometries

Namespace DotSpatial.Data

    Partial Public Class Feature
        Public Sub UpdateEnvelope() Implements IFeature.UpdateEnvelope
            If Geometry IsNot Nothing Then Geometry.GeometryChanged()
            If ParentFeatureSet IsNot Nothing Then ParentFeatureSet.UpdateExtent()
        End Sub
    End Class

    Partial Public Class FeatureSet
        ''' <summary>The attributes are read with the shapes; nothing is left to fill.</summary>
        Public Sub FillAttributes() Implements IFeatureSet.FillAttributes
        End Sub

        ''' <summary>Numbers the rows in an FID column (0, 1, 2, ...), adding the column when missing.</summary>
        Public Sub AddFid()
            If Not DataTable.Columns.Contains("FID") Then DataTable.Columns.Add("FID", GetType(Integer))
            For i = 0 To DataTable.Rows.Count - 1
                DataTable.Rows(i)("FID") = i
            Next
        End Sub

        Public Sub RemoveShapeAt(index As Integer) Implements IFeatureSet.RemoveShapeAt
            Features.RemoveAt(index)
            InvalidateEnvelope()
        End Sub

        ''' <summary>The indices of the features whose envelope meets the region.</summary>
        Public Function SelectIndices(region As Extent) As List(Of Integer) Implements IFeatureSet.SelectIndices
            Dim result As New List(Of Integer)
            For i = 0 To Features.Count - 1
                Dim g = Features(i).Geometry
                If g IsNot Nothing AndAlso region.Intersects(g.EnvelopeInternal) Then result.Add(i)
            Next
            Return result
        End Function
    End Class

    Partial Public Class Shape
        Public ReadOnly Property Range As ShapeRange
            Get
                Dim g = ToGeometry()
                Return New ShapeRange With {.NumPoints = If(g Is Nothing, 0, g.NumPoints), .FeatureType = FeatureSet.TypeOf(g)}
            End Get
        End Property
    End Class

End Namespace
