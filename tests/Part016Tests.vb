' Checks three map layer types against data the tests prepare themselves: an image layer reading a
' PNG with its georeference, a WMS layer drawing the answer of a local one-shot HTTP server, and a
' BruTile layer drawing a tile preloaded into a memory cache. The drawing tests paint into a white
' bitmap and inspect its centre pixel to see that the layer's image landed there.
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
                ' 40 x 20 pixels over 400 x 200 map units gives 10 x 10 units per pixel. The four
                ' numbers are the corners that the layer must report back as its extent.
                Dim geo As New NORNERIO.Standard.GIS.clsGeoRefImage(bmp, 1000.0, 2000.0, 1400.0, 2200.0)
                Assert.True(geo.Save(file, True, False))
            End Using

            Dim layer As New DotSpatial.Controls.ImageLayer()
            layer.Filename = file
            Assert.True(layer.IsValid)
            ' The layer's key is expected to be its file path.
            Assert.Equal(file, layer.Key)
            Dim ext = layer.Extent
            Assert.Equal(1000.0, ext.MinX, 3)
            Assert.Equal(2000.0, ext.MinY, 3)
            Assert.Equal(1400.0, ext.MaxX, 3)
            Assert.Equal(2200.0, ext.MaxY, 3)
        Finally
            ' Cleanup errors are swallowed so that they cannot replace the test's own outcome.
            Try : Directory.Delete(dir, True) : Catch : End Try
        End Try
    End Sub

    ' Job: a WMS layer in the map asks its service for the drawn area and draws the image it answers.
    <Fact>
    Public Sub WMSLayer_DrawsServiceImageIntoMapImage()
        Dim probe As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        ' Port 0 lets the operating system choose a free port, which the HttpListener then binds.
        probe.Start() : Dim port = CType(probe.LocalEndpoint, System.Net.IPEndPoint).Port : probe.Stop()
        Dim listener As New System.Net.HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/wms/")
        listener.Start()
        Dim server = System.Threading.Tasks.Task.Run(
            Sub()
                ' One request is served with a solid blue 256 x 256 PNG, whatever was asked.
                Dim ctx = listener.GetContext()
                Using bmp As New Bitmap(256, 256), ms As New MemoryStream()
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.Blue)
                    End Using
                    bmp.Save(ms, Imaging.ImageFormat.Png)
                    ctx.Response.ContentType = "image/png"
                    ctx.Response.OutputStream.Write(ms.ToArray(), 0, CInt(ms.Length))
                End Using
                ctx.Response.Close()
            End Sub)
        Try
            ' The service's SRS equals the system of the map extent (EPSG 4326), so the drawn area
            ' can be requested without reprojection.
            Dim layer As New DotSpatial.Controls.WMSLayer With {.WMSService = New NORNERIO.Standard.GIS.clsWMSService With {.BasisURL = "http://127.0.0.1:" & port & "/wms/service", .Layer = "TK25", .SRS = "EPSG:4326"}}
            Dim world As New DotSpatial.Data.Extent(8.9, 50.9, 9.1, 51.0)
            Using map As New Bitmap(256, 256)
                Using g As Graphics = Graphics.FromImage(map)
                    g.Clear(Color.White)
                    ' The whole view is passed as the only region to draw, so one image covering
                    ' the full 256 x 256 target is requested.
                    layer.DrawRegions(New DotSpatial.Controls.MapArgs(New Rectangle(0, 0, 256, 256), world, g), New List(Of DotSpatial.Data.Extent) From {world}, False)
                End Using
                Assert.True(server.Wait(5000))
                Assert.Equal(Color.Blue.ToArgb(), map.GetPixel(128, 128).ToArgb())
            End Using
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub BruTileLayer_DrawsCachedTileIntoMapImage()
        Dim cache As New BruTile.Cache.MemoryCache(Of Byte())(10, 20)
        Using tile As New Bitmap(256, 256)
            Using g As Graphics = Graphics.FromImage(tile)
                g.Clear(Color.Red)
            End Using
            Using ms As New MemoryStream()
                tile.Save(ms, Imaging.ImageFormat.Png)
                ' At level 0 a single tile, column 0 and row 0, covers the whole web Mercator
                ' world. Its PNG bytes are stored under that index.
                cache.Add(New BruTile.TileIndex(0, 0, 0), ms.ToArray())
            End Using
        End Using
        Dim layer As New DotSpatial.Controls.BruTileLayer(BruTile.Predefined.KnownTileSources.Create(), cache, "Test")
        Assert.Equal("BruTile_Test", layer.Key)
        ' 3857 is web Mercator, the system of the tile source.
        Assert.Equal(3857, layer.Projection.AuthorityCode)
        Dim world = layer.Extent
        Using map As New Bitmap(256, 256)
            Using g As Graphics = Graphics.FromImage(map)
                g.Clear(Color.White)
                ' Drawing the layer's full extent into 256 x 256 pixels corresponds to level 0, so
                ' the red cached tile is expected at the centre.
                layer.DrawRegions(New DotSpatial.Controls.MapArgs(New Rectangle(0, 0, 256, 256), world, g), New List(Of DotSpatial.Data.Extent) From {world}, False)
            End Using
            Assert.Equal(Color.Red.ToArgb(), map.GetPixel(128, 128).ToArgb())
        End Using
    End Sub

End Class
