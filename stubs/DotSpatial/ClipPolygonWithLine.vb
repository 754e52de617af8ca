' Stand-in for DotSpatial.Tools (cutting polygons with a line), written from this repository's callers; the cut is NetTopologySuite's.
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data

Namespace DotSpatial.Tools

    Public NotInheritable Class ClipPolygonWithLine
        Private Sub New()
        End Sub

        ''' <summary>Cuts the polygon along the line; the pieces go into the result set. False when the line does not split it.</summary>
        Public Shared Function ClipMultiPartPolyWithLine(polygon As IFeature, line As IFeature, resultFeatureSet As IFeatureSet, boundToPolygon As Boolean) As Boolean
            If polygon?.Geometry Is Nothing OrElse line?.Geometry Is Nothing Then Return False
            Dim poly = polygon.Geometry
            Dim pz As New NetTopologySuite.Operation.Polygonize.Polygonizer()
            pz.Add(poly.Boundary.Union(line.Geometry))
            Dim pieces = pz.GetPolygons().Where(Function(p) poly.Contains(p.InteriorPoint)).ToList()
            If pieces.Count < 2 Then Return False
            For Each p In pieces
                resultFeatureSet.AddFeature(p)
            Next
            Return True
        End Function
    End Class

End Namespace
