Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsData

    ''' <summary>The outlines GetGeometry knows: the three FFH biogeographic regions of Germany and Germany itself.</summary>
    Public Enum eGeometrys
        Unknown = 0
        FFHRegionsgrenzen_ALP = 1
        FFHRegionsgrenzen_KON = 2
        FFHRegionsgrenzen_ATL = 3
        Deutschland = 4
    End Enum

    ''' <summary>
    ''' The outline in WGS84. The repository holds no boundary data: Germany is its bounding rectangle
    ''' (as clsBundesland), a biogeographic region an empty geometry, so no point lies in it.
    ''' </summary>
    Public Function GetGeometry(ByVal Geometry As eGeometrys) As NetTopologySuite.Geometries.Geometry
        If Geometry = eGeometrys.Deutschland Then Return New clsBundesland(eBundeslaender.Deutschland).Geometry
        Return NetTopologySuite.Geometries.GeometryFactory.Default.CreateGeometryCollection()
    End Function

End Class
