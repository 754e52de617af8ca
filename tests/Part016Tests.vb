Imports System.Drawing
Imports System.IO

' Part 016 (DotSpatial.Controls): map layers built from the part's own classes.
Public Class Part016Tests

    <Fact>
    Public Sub ImageLayer_LoadsGeoreferencedImage_ExtentFromWorldFile()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "mbcs016_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            Dim file As String = Path.Combine(dir, "karte.png")
            Using bmp As New Bitmap(40, 20)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.Green)
                End Using
                Dim geo As New NORNERIO.Standard.GIS.clsGeoRefImage(bmp, 1000.0, 2000.0, 1400.0, 2200.0)
                Assert.True(geo.Save(file, True, False))
            End Using

            Dim layer As New DotSpatial.Controls.ImageLayer()
            layer.Filename = file
            Assert.True(layer.IsValid)
            Assert.Equal(file, layer.Key)
            Dim ext = layer.Extent
            Assert.Equal(1000.0, ext.MinX, 3)
            Assert.Equal(2000.0, ext.MinY, 3)
            Assert.Equal(1400.0, ext.MaxX, 3)
            Assert.Equal(2200.0, ext.MaxY, 3)
        Finally
            Try : Directory.Delete(dir, True) : Catch : End Try
        End Try
    End Sub

End Class
