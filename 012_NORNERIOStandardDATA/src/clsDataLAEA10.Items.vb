Imports System.Collections.Generic
Imports System.IO

''' <summary>
''' The 10 km cells of the EU grid (ETRS89-LAEA, EPSG:3035) over Germany's extent (easting 4030
''' to 4680 km, northing 2680 to 3560 km), computed from the grid definition. Each item is
''' "name#value#geometry": name "10kmE432N321", value "10" + easting and northing in 10 km units
''' ("10432321"), geometry the cell's four corners in WGS84 lon/lat as Base64 WKB.
''' </summary>
Partial Public Class clsDataLAEA10

    Public Function GetItems() As List(Of String)
        Dim Items As New List(Of String)
        For E As Integer = 403 To 467
            For N As Integer = 268 To 355
                Dim Corners()() As Double = {ToWGS84(E * 10000, (N + 1) * 10000), ToWGS84((E + 1) * 10000, (N + 1) * 10000),
                                             ToWGS84((E + 1) * 10000, N * 10000), ToWGS84(E * 10000, N * 10000)}
                Items.Add("10kmE" & E & "N" & N & "#10" & E & N & "#" & Convert.ToBase64String(PolygonWKB(Corners)))
            Next
        Next
        Return Items
    End Function

    ''' <summary>
    ''' A closed polygon ring as little-endian WKB.
    ''' </summary>
    Private Shared Function PolygonWKB(Corners()() As Double) As Byte()
        Dim MS As New MemoryStream
        Dim W As New BinaryWriter(MS)
        W.Write(CByte(1)) : W.Write(3UI) : W.Write(1UI) : W.Write(CUInt(Corners.Length + 1))
        For i As Integer = 0 To Corners.Length
            W.Write(Corners(i Mod Corners.Length)(0)) : W.Write(Corners(i Mod Corners.Length)(1))
        Next
        W.Flush()
        Return MS.ToArray
    End Function

    ''' <summary>
    ''' Inverse Lambert azimuthal equal-area on GRS80 (EPSG:3035: origin 52° N 10° E, false
    ''' easting 4321000, false northing 3210000), after the EPSG guidance note 7-2. Returns
    ''' {longitude, latitude} in degrees.
    ''' </summary>
    Private Shared Function ToWGS84(Easting As Double, Northing As Double) As Double()
        Const a As Double = 6378137.0
        Const f As Double = 1 / 298.257222101
        Dim e2 As Double = 2 * f - f * f
        Dim e As Double = Math.Sqrt(e2)
        Dim Phi0 As Double = 52 * Math.PI / 180
        Dim qP As Double = Q(Math.PI / 2, e)
        Dim Beta0 As Double = Math.Asin(Q(Phi0, e) / qP)
        Dim Rq As Double = a * Math.Sqrt(qP / 2)
        Dim D As Double = a * Math.Cos(Phi0) / Math.Sqrt(1 - e2 * Math.Sin(Phi0) ^ 2) / (Rq * Math.Cos(Beta0))
        Dim dE As Double = Easting - 4321000
        Dim dN As Double = Northing - 3210000
        Dim Rho As Double = Math.Sqrt((dE / D) ^ 2 + (D * dN) ^ 2)
        If Rho = 0 Then Return {10.0, 52.0}
        Dim C As Double = 2 * Math.Asin(Rho / (2 * Rq))
        Dim Beta As Double = Math.Asin(Math.Cos(C) * Math.Sin(Beta0) + D * dN * Math.Sin(C) * Math.Cos(Beta0) / Rho)
        Dim Lambda As Double = 10 * Math.PI / 180 + Math.Atan2(dE * Math.Sin(C), D * Rho * Math.Cos(Beta0) * Math.Cos(C) - D * D * dN * Math.Sin(Beta0) * Math.Sin(C))
        Dim Phi As Double = Beta + (e2 / 3 + 31 * e2 ^ 2 / 180 + 517 * e2 ^ 3 / 5040) * Math.Sin(2 * Beta) +
                            (23 * e2 ^ 2 / 360 + 251 * e2 ^ 3 / 3780) * Math.Sin(4 * Beta) + 761 * e2 ^ 3 / 45360 * Math.Sin(6 * Beta)
        Return {Lambda * 180 / Math.PI, Phi * 180 / Math.PI}
    End Function

    Private Shared Function Q(Phi As Double, e As Double) As Double
        Dim s As Double = Math.Sin(Phi)
        Return (1 - e * e) * (s / (1 - e * e * s * s) - 1 / (2 * e) * Math.Log((1 - e * s) / (1 + e * s)))
    End Function

End Class
