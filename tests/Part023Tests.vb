Imports System.Drawing

' Part 023 (NORNERIO.Standard.DesktopGIS): the parts of the desktop GIS that build so far.
Public Class Part023Tests

    <Fact>
    Public Sub MapLayerCategorie_FilterExpressionQuotesOnlyTextValues()
        Dim t As New DataTable()
        t.Columns.Add("Art", GetType(String))
        t.Columns.Add("Anzahl", GetType(Integer))
        Assert.Equal("[Art] = 'Eiche'", New NORNERIO.Standard.DesktopGIS.clsMapLayerCategorie(t.Columns("Art"), "Eiche").FilterExpression)
        Assert.Equal("[Anzahl] = 5", New NORNERIO.Standard.DesktopGIS.clsMapLayerCategorie(t.Columns("Anzahl"), "5").FilterExpression)
    End Sub

    <Fact>
    Public Sub MapLayerCategorie_PartlyFilledPolygonGetsHatchPattern()
        Dim t As New DataTable()
        t.Columns.Add("Art", GetType(String))
        Dim cat As New NORNERIO.Standard.DesktopGIS.clsMapLayerCategorie(t.Columns("Art"), "Eiche")
        cat.FillColor = Color.Green
        cat.FillPercentage = 30
        Assert.True(cat.MustRefresh)
        Dim ps = cat.PolygonSymbolizer
        Dim hatch = Assert.IsType(Of DotSpatial.Symbology.HatchPattern)(Assert.Single(ps.Patterns))
        Assert.Equal(Drawing2D.HatchStyle.Percent30, hatch.HatchStyle)
        Assert.Equal(Color.Green.ToArgb(), hatch.ForeColor.ToArgb())
        cat.FillPercentage = 100
        Assert.Empty(cat.PolygonSymbolizer.Patterns)
        Assert.Equal(Color.Green.ToArgb(), cat.PolygonSymbolizer.FillColor.ToArgb())
    End Sub

End Class
