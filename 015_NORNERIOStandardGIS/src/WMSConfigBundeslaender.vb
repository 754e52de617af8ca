Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsWMSService

    ''' <summary>Die .mwsx-Datei, aus der der Dienst geladen wurde ("" für einen Dienst aus tblConfigWMS).</summary>
    Public Property ConfigFile As String = ""

End Class

Partial Public Class clsBundesland

    ''' <summary>The states of Germany as polygons in WGS84, one feature each, its number in the column "Bundesland".</summary>
    Public ReadOnly Property Bundeslaender As DotSpatial.Data.FeatureSet
        Get
            Dim fs As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon)
            fs.DataTable.Columns.Add("Bundesland", GetType(Integer))
            For Each b In _Bounds.Keys
                If b = eBundeslaender.Deutschland Then Continue For
                Dim f = fs.AddFeature(New clsBundesland(b).Geometry)
                f.DataRow("Bundesland") = CInt(b)
            Next
            Return fs
        End Get
    End Property

End Class
