' Stand-in for GMap.NET (projection by latitude/longitude), written from this repository's callers (part 006).
Namespace GMap.NET.Projections
    Partial Public Class MercatorProjection
        Public Function FromLatLngToPixel(lat As Double, lng As Double, zoom As Integer) As GPoint
            Return FromLatLngToPixel(New PointLatLng(lat, lng), zoom)
        End Function
    End Class
End Namespace
