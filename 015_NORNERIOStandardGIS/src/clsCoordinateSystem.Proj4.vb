Imports NORNERIO.Standard.GIS

''' <summary>
''' Comparison of this system with one given as PROJ4 text (callers in clsFunctions and clsRasterItem).
''' </summary>
Partial Public Class clsCoordinateSystem

    ''' <summary>
    ''' True when PROJ4 names this system: the same EPSG code, or (without a known code) the same
    ''' PROJ4 parameters in any order.
    ''' </summary>
    Public Function IsSame(PROJ4 As String) As Boolean
        If String.IsNullOrWhiteSpace(PROJ4) Then Return False
        Dim otherEPSG As Integer = CoordSystems.GetEPSGFromProj4String(PROJ4)
        If otherEPSG <> 0 AndAlso _EPSG <> 0 Then Return otherEPSG = _EPSG
        Dim a = _PROJ4.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(s) s)
        Dim b = PROJ4.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(s) s)
        Return a.SequenceEqual(b)
    End Function

    ''' <summary>Same as IsSame.</summary>
    Public Function Item(PROJ4 As String) As Boolean
        Return IsSame(PROJ4)
    End Function

    ''' <summary>Same as IsEqual(EPSG) (callers in GMapViewer).</summary>
    Public Function Item(EPSG As Integer) As Boolean
        Return IsEqual(EPSG)
    End Function

End Class
