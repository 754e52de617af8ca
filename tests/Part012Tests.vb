' Reads region XML files into clsDataOrte and checks the rows of its Orte table. Each test writes
' its own file, named with a fresh GUID in the temp folder, so runs do not share a file.
Imports System.IO
Imports NORNERIO.Standard.DATA

Public Class Part012Tests

    <Fact>
    Public Sub Orte_ReadsPlacesFromRegionFile()
        Dim f = Path.Combine(Path.GetTempPath(), "orte_" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(f, "<MBCSRegion><MBCSOrte OrtePROJ4=""+proj=longlat +datum=WGS84"">" &
                             "<MBCSOrt OrtName=""Dresden"" OrtRW=""13.73"" OrtHW=""51.05""/>" &
                             "<MBCSOrt OrtName=""Leipzig"" OrtRW=""12.37"" OrtHW=""51.34""/>" &
                             "</MBCSOrte></MBCSRegion>")
        Dim o As New clsDataOrte(False)
        o.AddOrte(f)
        Assert.Equal(2, o.Orte.Rows.Count)
        ' Rows keep file order and IDs count up from 1, so the second MBCSOrt has ID 2. OrtName
        ' lands in Gemeinde, and the PROJ4 string of the enclosing MBCSOrte is copied into each
        ' row.
        Dim r = o.Orte.Rows(1)
        Assert.Equal("Leipzig", r("Gemeinde"))
        Assert.Equal(2, r("ID"))
        Assert.Equal("+proj=longlat +datum=WGS84", r("PROJ4"))
    End Sub

    ' Job: the coordinates of a region file (decimal point) are read as written, also in the German culture.
    <Fact>
    Public Sub Orte_ReadsDecimalPointCoordinates_InGermanCulture()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Dim f = Path.Combine(Path.GetTempPath(), "orte_" & Guid.NewGuid().ToString("N") & ".xml")
        Try
            ' In de-DE the comma is the decimal separator, so parsing "13.73" with the current
            ' culture would not give 13.73. The checks to six decimals show that the file is read
            ' independently of the culture.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            File.WriteAllText(f, "<MBCSRegion><MBCSOrte OrtePROJ4=""+proj=longlat +datum=WGS84"">" &
                                 "<MBCSOrt OrtName=""Dresden"" OrtRW=""13.73"" OrtHW=""51.05""/>" &
                                 "</MBCSOrte></MBCSRegion>")
            Dim o As New clsDataOrte(False)
            o.AddOrte(f)
            Assert.Equal(1, o.Orte.Rows.Count)
            Assert.Equal(13.73, CDbl(o.Orte.Rows(0)("Rechtswert")), 6)
            Assert.Equal(51.05, CDbl(o.Orte.Rows(0)("Hochwert")), 6)
        Finally
            ' The thread's culture is restored in Finally, so later tests on the same thread keep
            ' their own culture.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            File.Delete(f)
        End Try
    End Sub

    <Fact>
    Public Sub Orte_MissingFileAddsNothing_AndDuplicateIdThrows()
        Dim o As New clsDataOrte(True)
        ' Built with True, the table starts with no rows.
        Assert.Equal(0, o.Orte.Rows.Count)
        o.AddOrt(New clsDataOrt(1, "Kreis", "A", 1, 2, 14, ""))
        ' A second row with ID 1 violates the unique ID column and raises ConstraintException.
        Assert.ThrowsAny(Of Data.ConstraintException)(Sub() o.AddOrt(New clsDataOrt(1, "Kreis", "B", 1, 2, 14, "")))
        o.Clear()
        ' Clear empties the rows but keeps all seven columns.
        Assert.Equal(7, o.Orte.Columns.Count)
        Assert.Equal(0, o.Orte.Rows.Count)
    End Sub

End Class
