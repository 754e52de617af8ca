' Lazily builds one NetTopologySuite geometry factory from the shared NtsGeometryServices defaults
' and reuses it on later reads.
Imports NetTopologySuite

Public Class clsGeometryFactory
    Private _Factory As NetTopologySuite.Geometries.GeometryFactory = Nothing

    Public ReadOnly Property Factory() As NetTopologySuite.Geometries.GeometryFactory
        Get
            ' Null until the first read, so creation happens only once per instance.
            If _Factory Is Nothing Then
                _Factory = NtsGeometryServices.Instance.CreateGeometryFactory()
            End If
            Return _Factory
        End Get
    End Property
End Class
