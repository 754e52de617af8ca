' Checks the shape page of the beaver analysis wizard. A helper writes a one-feature shape file,
' with a text attribute column and a projection file, into the temp folder. Each test then loads
' that file into the wizard's file box and reads back the reference-system box and the state of
' the field list. The polygon case expects the system's name and a selectable field. The point
' case expects a refusal text in the same box and a disabled field list.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries

''' <summary>Part 001: wizards working on coordinate systems and shape files.</summary>
<Collection("Part001")>
Public Class Part001BiberTests

    ''' <summary>
    ''' Saves the geometry as the only feature of a new feature set, with column "Revier" set to
    ''' "Elbaue". Beside it goes a .prj holding the ESRI text of coordinate system 25832, so the
    ''' wizard has a reference system to read. Returns the .shp path.
    ''' </summary>
    Private Shared Function WriteShape(Geometrie As Geometry, Typ As DotSpatial.Data.FeatureType) As String
        ' Eight hex characters of a fresh GUID keep concurrent runs from writing to the same file.
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "biber_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".shp")
        Dim fs As New DotSpatial.Data.FeatureSet(Typ)
        fs.DataTable.Columns.Add("Revier", GetType(String))
        fs.AddFeature(Geometrie).DataRow("Revier") = "Elbaue"
        fs.SaveAs(Datei, True)
        IO.File.WriteAllText(IO.Path.ChangeExtension(Datei, ".prj"), New NORNERIO.Standard.GIS.clsCoordinateSystem(25832).ESRIString)
        Return Datei
    End Function

    ''' <summary>
    ''' Searches all nested containers and takes the first match. It throws when no control has that
    ''' name, and throws on the cast when the control is not a T.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(frm As Form, Name As String) As T
        Return CType(frm.Controls.Find(Name, True)(0), T)
    End Function

    ' Job: Biber analysis, shape page. A polygon shape with a reference system offers its fields and names its system.
    <Fact>
    Public Sub BiberWizard_PolygonShape_OffersFieldsAndReferenceSystem()
        Dim gf As New GeometryFactory()
        ' The last coordinate repeats the first to close the ring, so there are three distinct
        ' corners and the polygon is a triangle.
        Dim Datei = WriteShape(gf.CreatePolygon({New Coordinate(600000, 5700000), New Coordinate(601000, 5700000), New Coordinate(601000, 5701000), New Coordinate(600000, 5700000)}), DotSpatial.Data.FeatureType.Polygon)
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiAnalysisBiber(New clsApplication)
            frm.Type = clsEnums.eAnalysisType.Biberrevierliste
            Ctl(Of NORNERIO.Standard.Controls.DevEx.EingabeTextButton)(frm, "txtShapeFile").Value = Datei
            ' The expected name comes from the same system the helper wrote into the .prj, so
            ' equality shows the projection file was read.
            Assert.Equal(New NORNERIO.Standard.GIS.clsCoordinateSystem(25832).Name, Ctl(Of NORNERIO.Standard.Controls.DevEx.EingabeText)(frm, "txtEPSG").Value)
            Assert.True(Ctl(Of NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)(frm, "cboShapeField").Enabled)
            Ctl(Of NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)(frm, "cboShapeField").Value = "Revier"
            Assert.Equal("Revier", frm.ShapeField)
        End Using
    End Sub

    ' A point shape is refused on the shape page with the wizard's own status text.
    <Fact>
    Public Sub BiberWizard_PointShape_IsRefused()
        Dim Datei = WriteShape(New GeometryFactory().CreatePoint(New Coordinate(600000, 5700000)), DotSpatial.Data.FeatureType.Point)
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiAnalysisBiber(New clsApplication)
            Ctl(Of NORNERIO.Standard.Controls.DevEx.EingabeTextButton)(frm, "txtShapeFile").Value = Datei
            ' The refusal is reported as text in the reference-system box, not in a dialog, so the
            ' test reads it from there.
            Assert.Equal("Die angegebene Shape-Datei ist keine Polygon-Shape-Datei.", Ctl(Of NORNERIO.Standard.Controls.DevEx.EingabeText)(frm, "txtEPSG").Value)
            Assert.False(Ctl(Of NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)(frm, "cboShapeField").Enabled)
        End Using
    End Sub

End Class
