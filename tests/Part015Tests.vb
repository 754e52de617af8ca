' Exercises coordinate handling end to end: point projection between EPSG codes and the
' Gauss-Krüger helper, EPSG lookup from Proj4 and ESRI strings, parameter-based comparison of
' projections, state and map-sheet lookup, plus-code round trips, GPX and shapefile I/O, a WMS
' request against a local one-shot HTTP listener, and the map viewer controls. Every test builds
' its own objects. Temporary files, the registry entry and the thread culture are removed or
' restored in Finally blocks, so tests do not depend on each other's leftovers.
Imports NORNERIO.Standard.GIS

' Part 015 (NORNERIO.Standard.GIS): coordinate transformation through clsProjection / clsCoordinateSystems.
Public Class Part015Tests

    <Fact>
    Public Sub ProjectPoint_WGS84_To_UTM32_And_Back()
        Dim proj As New clsProjection()
        ' ProjectPoint overwrites x and y in place. After the first call they hold easting and
        ' northing in metres, and the second call turns them back into degrees.
        Dim x As Double = 9.0, y As Double = 51.0
        ' EPSG 4326 is geographic WGS84 with x as longitude, and 25832 is ETRS89 / UTM zone 32N,
        ' whose central meridian is 9° E, so the point lies exactly on that meridian.
        Assert.True(proj.ProjectPoint(x, y, 4326, 25832))
        ' on the zone's central meridian (9° E) the easting is the false easting
        Assert.Equal(500000.0, x, 0)
        ' On the central meridian the northing is the meridian arc scaled by 0.9996. At 51° N on
        ' GRS80 that is about 5,652,100 m × 0.9996 ≈ 5,649,800 m, inside the window.
        Assert.InRange(y, 5649000.0, 5652000.0)
        Assert.True(proj.ProjectPoint(x, y, 25832, 4326))
        ' Five decimals of a degree is about a metre, so the inverse has to undo the forward
        ' projection closely.
        Assert.Equal(9.0, x, 5)
        Assert.Equal(51.0, y, 5)
    End Sub

    <Fact>
    Public Sub ProjectPoint_WGS84_To_LAEA_Origin()
        Dim proj As New clsProjection()
        ' This overload changes the NetTopologySuite coordinate object itself rather than separate
        ' x and y variables.
        Dim c As New NetTopologySuite.Geometries.Coordinate(10.0, 52.0)
        ' EPSG 3035 is the ETRS89 Lambert azimuthal equal-area grid with origin 52° N, 10° E,
        ' false easting 4,321,000 m and false northing 3,210,000 m, so projecting the origin must
        ' give exactly those offsets.
        Assert.True(proj.ProjectPoint(c, 4326, 3035))
        Assert.Equal(4321000.0, c.X, 0)
        Assert.Equal(3210000.0, c.Y, 0)
    End Sub

    <Fact>
    Public Sub ProjectPoint_UnknownEpsg_IsRefused()
        Dim proj As New clsProjection()
        Dim c As New NetTopologySuite.Geometries.Coordinate(10.0, 52.0)
        ' 12345 stands for a code the library does not know and 0 for a missing source code, and
        ' both calls are expected to return False.
        Assert.False(proj.ProjectPoint(c, 4326, 12345))
        Assert.False(proj.ProjectPoint(c, 0, 4326))
        ' X still being 10 shows that a refused call leaves the coordinate unchanged.
        Assert.Equal(10.0, c.X)
    End Sub

    <Fact>
    Public Sub ProjectPointWGS84ToGK_OutsideGermanZones_IsRefused()
        Dim proj As New clsProjection()
        Dim x As Double = 30.0, y As Double = 52.0
        ' 30° E lies far east of the German Gauss-Krüger zones, whose central meridians run from
        ' 6° to 15° E, so a refusal is expected.
        Assert.False(proj.ProjectPointWGS84ToGK(x, y))
        x = 12.0
        ' At 12° E the point falls in zone 4. Its eastings carry the zone number as the leading
        ' digit plus a 500,000 m false easting, which gives about 4,500,000 m.
        Assert.True(proj.ProjectPointWGS84ToGK(x, y))
        ' 12° E in WGS84 lies ~100 m east of the DHDN (Potsdam) central meridian: the datum shift is applied
        Assert.InRange(x, 4500050.0, 4500150.0)
    End Sub

    <Fact>
    Public Sub GetEPSGFromProj4String_IgnoresParameterOrder()
        Dim cs As New clsCoordinateSystems()
        ' The parameters are deliberately shuffled. Zone 33 on GRS80 is ETRS89 / UTM 33N, EPSG
        ' 25833, so the lookup has to match on parameter values regardless of their position.
        Assert.Equal(25833, cs.GetEPSGFromProj4String("+units=m +zone=33 +datum=WGS84 +no_defs +ellps=GRS80 +proj=utm"))
    End Sub

    <Fact>
    Public Sub GetEPSGFromESRIString_FindsGaussKruegerZone4()
        Dim cs As New clsCoordinateSystems()
        ' The ESRI string is produced by the same class from 31468 and fed back in, making this a
        ' round trip through both methods.
        Assert.Equal(31468, cs.GetEPSGFromESRIString(cs.GetESRIString(31468)))
    End Sub

    <Fact>
    Public Sub Bundesland_FromPoint_CityStateBeatsSurroundingState()
        Dim bl As New clsBundesland(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland)
        Dim wgs As String = clsCoordinateSystems.Proj4_WGS84
        ' 13.4° E, 52.5° N lies in Berlin, which is enclosed by Brandenburg, so the lookup has to
        ' prefer the city-state over the state around it.
        Assert.Equal(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Berlin, bl.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate(13.4, 52.5), wgs))
        ' A point in France belongs to no German state and is expected to map to Other_Region.
        Assert.Equal(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Other_Region, bl.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate(2.35, 48.85), wgs))
    End Sub

    <Fact>
    Public Sub Bundesland_TK25Sheets_ComeFromItsRectangle()
        Dim saar As New clsBundesland(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Saarland)
        Dim sheets = saar.TK25RasterNums
        Assert.NotEmpty(sheets)
        ' Saarbrücken lies on sheet 6708
        Assert.Contains(6708, sheets)
    End Sub

    <Fact>
    Public Sub GooglePlus_EncodeDecode_RoundTrip_AndShortCodeRefused()
        Dim f As New clsFunctions()
        Dim code As String = f.GooglePlus_Encode(13.4, 52.5)
        Assert.True(f.GooglePlus_CanDecode(code))
        Dim c = f.GooglePlus_DecodeToCoordinate(code)
        ' The round trip only has to agree to three decimals, roughly 100 m in latitude.
        Assert.Equal(13.4, c.X, 3)
        Assert.Equal(52.5, c.Y, 3)
        ' Dropping the first four characters leaves a short code, which cannot be decoded without
        ' a reference location, so CanDecode is expected to be False.
        Assert.False(f.GooglePlus_CanDecode(code.Substring(4)))
    End Sub

    <Fact>
    Public Sub GPX_SaveAndLoad_Track()
        ' A GUID in the name keeps repeated or parallel runs from sharing a file, and Finally
        ' deletes it whatever the outcome.
        Dim file As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "part015_" & Guid.NewGuid.ToString("N") & ".gpx")
        Try
            Dim gpx As New clsGPX()
            Dim line = New NetTopologySuite.Geometries.GeometryFactory().CreateLineString(New NetTopologySuite.Geometries.Coordinate() {
                New NetTopologySuite.Geometries.Coordinate(12.0, 54.0), New NetTopologySuite.Geometries.Coordinate(12.1, 54.1), New NetTopologySuite.Geometries.Coordinate(12.2, 54.05)})
            Assert.True(gpx.AddItem(line, "Track 1"))
            Assert.True(gpx.SaveGPXFile(file))
            Dim back As New clsGPX()
            Assert.True(back.LoadGPXFile(file))
            ' Reloading into a fresh instance proves the track came from the file, not from the
            ' writer's memory.
            Assert.Equal(1, back.Count_LineString)
        Finally
            If System.IO.File.Exists(file) Then System.IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub WMSService_GetMap_BuildsRequestForExtent_AndFetchesImage()
        Dim port As Integer
        Dim probe As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        ' Binding to port 0 lets the operating system pick a free port. The probe is stopped at
        ' once so the HttpListener can take that port.
        probe.Start() : port = CType(probe.LocalEndpoint, System.Net.IPEndPoint).Port : probe.Stop()
        Dim listener As New System.Net.HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/wms/")
        listener.Start()
        Dim query As String = Nothing
        ' The task answers exactly one request. It records the query string for the asserts and
        ' replies with a 20 x 10 PNG that matches the size set on the service.
        Dim server = System.Threading.Tasks.Task.Run(
            Sub()
                ' GetContext blocks until the request arrives. Stopping the listener in Finally
                ' ends the wait if no request ever comes.
                Dim ctx = listener.GetContext()
                query = ctx.Request.Url.Query
                Dim png As Byte()
                Using bmp As New System.Drawing.Bitmap(20, 10), ms As New System.IO.MemoryStream()
                    bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png) : png = ms.ToArray()
                End Using
                ctx.Response.ContentType = "image/png"
                ctx.Response.OutputStream.Write(png, 0, png.Length)
                ctx.Response.Close()
            End Sub)
        Try
            Dim svc As New clsWMSService With {.BasisURL = "http://127.0.0.1:" & port & "/wms/service", .Layer = "TK25", .SRS = "EPSG:25832"}
            svc.SetSize(20, 10)
            ' the extent is given in WGS84 and asked of the service in its own system (UTM 32)
            Assert.True(svc.SetArea(New DotSpatial.Data.Extent(8.9, 50.9, 9.1, 51.0), clsCoordinateSystems.Proj4_WGS84, True))
            ' Waiting bounds the test at five seconds and makes the query written inside the task
            ' visible here.
            Assert.True(server.Wait(5000))
            Assert.Contains("REQUEST=GetMap", query)
            Assert.Contains("LAYERS=TK25", query)
            Assert.Contains("WIDTH=20&HEIGHT=10", query)
            Assert.True(svc.ImageValid)
            Assert.Equal(20, svc.Image.Width)
            ' 8.9° E near 51° N lies about 0.1° × 111.3 km × cos 51° ≈ 7.0 km west of the 9° E
            ' meridian, so MinX is about 493,000 m. MaxY at 51° N is about 5,649,800 m, as in the
            ' first test.
            Assert.InRange(svc.ImageExtent.MinX, 490000.0, 500000.0)
            Assert.InRange(svc.ImageExtent.MaxY, 5649000.0, 5651000.0)
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ShapeFile_WrittenByTest_IsReadAndItsFeaturesListed()
        ' A shapefile consists of several sibling files, so the test writes into a folder of its
        ' own and deletes the whole folder afterwards.
        Dim dir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "part015_" & Guid.NewGuid.ToString("N"))
        System.IO.Directory.CreateDirectory(dir)
        Dim file As String = System.IO.Path.Combine(dir, "orte.shp")
        Try
            Dim fs As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
            fs.DataTable.Columns.Add("Name", GetType(String))
            Dim gf As New NetTopologySuite.Geometries.GeometryFactory()
            For Each p In {Tuple.Create("Kiel", 10.13, 54.32), Tuple.Create("O'Brien", 9.99, 53.55), Tuple.Create("Lübeck", 10.69, 53.87)}
                ' AddFeature returns the new feature, and its attribute row gets the name in the
                ' same statement. Insertion order is the order checked below.
                fs.AddFeature(gf.CreatePoint(New NetTopologySuite.Geometries.Coordinate(p.Item2, p.Item3))).DataRow("Name") = p.Item1
            Next
            ' The second argument lets SaveAs overwrite an existing file.
            fs.SaveAs(file, True)

            Dim shp = clsFunctions.OpenShapeFile(file)
            Assert.NotNull(shp)
            Assert.Equal(3, shp.Features.Count)
            ' Trim keeps the comparison independent of any padding stored with the text field
            ' values.
            Assert.Equal({"Kiel", "O'Brien", "Lübeck"}, shp.Features.Select(Function(f) CStr(f.DataRow("Name")).Trim()).ToArray())
            ' a quote in the searched value is kept inside the filter literal
            Dim hits = clsFunctions.GetShapeFileFeatures(file, "Name", "O'Brien")
            Assert.Single(hits)
            ' Only the second point, at 53.55° N, carries that name, so its Y identifies the right
            ' hit.
            Assert.Equal(53.55, hits(0).Geometry.Coordinate.Y, 6)
            ' A path that does not exist is expected to yield Nothing rather than an exception.
            Assert.Null(clsFunctions.OpenShapeFile(System.IO.Path.Combine(dir, "fehlt.shp")))
        Finally
            System.IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub IsEqualData_ComparesParameters_NotJustNames()
        Dim cs As New clsCoordinateSystems()
        Dim utm32 = cs.GetProjectionInfo("+proj=utm +zone=32 +ellps=GRS80 +units=m +no_defs")
        Dim tmerc9 = cs.GetProjectionInfo("+proj=tmerc +lat_0=0 +lon_0=9 +k=0.9996 +x_0=500000 +y_0=0 +ellps=GRS80 +units=m +no_defs")
        ' UTM zone 32 is a transverse Mercator with central meridian 9° E, scale 0.9996, false
        ' easting 500,000 m and false northing 0. The two differently written strings therefore
        ' describe the same projection.
        Assert.True(cs.IsEqualData(utm32, tmerc9))
        ' a LAEA without origin latitude is not EPSG 3035 (origin 52° N)
        Dim laea52 = cs.GetProjectionInfo(3035)
        ' Without +lat_0 the Proj4 origin latitude defaults to 0°, so this string differs from
        ' EPSG 3035 in that one parameter only.
        Dim laea0 = cs.GetProjectionInfo("+proj=laea +lon_0=10 +x_0=4321000 +y_0=3210000 +ellps=GRS80 +units=m +no_defs")
        Assert.False(cs.IsEqualData(laea52, laea0))
        ' A geographic system and a projected UTM system are expected to differ even when given as
        ' a string against a derived Proj4 string.
        Assert.False(cs.IsEqualData(clsCoordinateSystems.Proj4_WGS84, cs.GetProjectionInfo(25832).ToProj4String()))
    End Sub

    <Fact>
    Public Sub GMapViewer_ShowsMarkersForGivenPoints()
        ' The viewer sits on a shown form so that its controls have window handles and a real size
        ' before the map is initialised.
        Using frm As New Form With {.Width = 640, .Height = 480}
            Dim viewer As New GMapViewer With {.Dock = DockStyle.Fill, .AppTitle = "MBCS_Test", .RegistryName = "Part015GMapViewer", .IsNoCheckWebConnection = True, .IsCacheUsed = False}
            frm.Controls.Add(viewer)
            frm.Show()
            viewer.InitMap(True)
            Dim layer = viewer.CreateOverlay("Fundorte", DotSpatial.Data.FeatureType.Point)
            Dim points = {Tuple.Create(10.13, 54.32, "Kiel"), Tuple.Create(9.99, 53.55, "Hamburg"), Tuple.Create(10.69, 53.87, "Lübeck")}
            For Each p In points
                ' AddPoint takes longitude before latitude. Both trailing arguments get the name,
                ' and the name is what later appears as the marker's Tag.
                Assert.True(layer.AddPoint(p.Item1, p.Item2, p.Item3, p.Item3))
            Next
            viewer.RefreshMap(False)
            ' DoEvents lets the form process the messages queued by showing and refreshing before
            ' the overlay is inspected.
            Application.DoEvents()

            Assert.True(viewer.HasGeometries)
            Dim markers = layer.Overlay.Markers
            Assert.Equal(3, markers.Count)
            Assert.All(markers, Sub(m) Assert.True(m.IsVisible))
            Assert.Equal(points.Select(Function(p) p.Item3), markers.Select(Function(m) CStr(m.Tag)))
            Assert.Equal(54.32, markers(0).Position.Lat, 6)
            Assert.Equal(10.13, markers(0).Position.Lng, 6)

            ' zooming to the layer brings all given points into view
            viewer.ZoomToGeometries()
            For Each p In points
                ' PointLatLng takes latitude first, so the tuple items are swapped compared with
                ' AddPoint. The point's name serves as the assert message.
                Assert.True(viewer.ViewArea.Contains(New GMap.NET.PointLatLng(p.Item2, p.Item1)), p.Item3)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MapViewer_AddPoint_ShowsPointLayer()
        Using v As New MapViewer()
            ' The point is given in EPSG 4326 as longitude 9.5 and latitude 51.3, on a layer named
            ' by this call.
            Assert.True(v.AddPoint("fundpunkte", 9.5, 51.3, 4326))
            Assert.Equal(MapViewer.eGeometrieTypes.Points, v.OverlayGeometryType("fundpunkte"))
            Assert.Equal(MapViewer.eGeometrieTypes.None, v.OverlayGeometryType("fehlt"))
            Assert.False(v.AddPoint("fundpunkte", 0, 0, 4326))
        End Using
    End Sub

    <Fact>
    Public Sub IsEqualData_TwoDifferentUnknownProj4Strings_AreNotEqual()
        Dim cs As New clsCoordinateSystems()
        ' Both strings are valid transverse Mercator definitions that differ only in central
        ' meridian, so equality has to be decided on parameter values.
        Assert.False(cs.IsEqualData("+proj=tmerc +lat_0=0 +lon_0=123 +k=1 +x_0=0 +y_0=0 +ellps=GRS80 +units=m +no_defs",
                                    "+proj=tmerc +lat_0=0 +lon_0=45 +k=1 +x_0=0 +y_0=0 +ellps=GRS80 +units=m +no_defs"))
    End Sub

    <Fact>
    Public Sub GetRectSQLs_DeltaOneTenth_CoversEveryCell()
        Dim fac As New NetTopologySuite.Geometries.GeometryFactory()
        Dim poly = fac.CreatePolygon(New NetTopologySuite.Geometries.Coordinate() {
            New NetTopologySuite.Geometries.Coordinate(7.2, 50.2), New NetTopologySuite.Geometries.Coordinate(7.8, 50.2),
            New NetTopologySuite.Geometries.Coordinate(7.8, 50.8), New NetTopologySuite.Geometries.Coordinate(7.2, 50.8),
            New NetTopologySuite.Geometries.Coordinate(7.2, 50.2)})
        ' the grid 7..8 x 50..51 in steps of 0.1 has 10 x 10 cells, one condition each
        Dim f As New clsFunctions()
        ' The polygon itself spans only 6 x 6 of those cells (7.2 to 7.8 by 50.2 to 50.8).
        ' Expecting 100 therefore means the whole enclosing grid is emitted, not just the touched
        ' cells.
        Dim sqls = f.GetRectSQLs(poly, Delta:=0.1)
        Assert.Equal(100, sqls.Count)
    End Sub

    <Fact>
    Public Sub CoordinateSystem_FromUnknownCode_IsNeverInBounds()
        ' an unknown code leaves the system empty, without bounds
        Dim cs As New clsCoordinateSystem(12345)
        Assert.False(cs.IsInBounds(10.0, 50.0, clsCoordinateSystems.Proj4_WGS84))
        Assert.False(cs.IsInBoundsExtendedWGS84(10.0, 50.0))
    End Sub

    <Fact>
    Public Sub GMapViewer_SelectionIsOnTheMapAgainAfterClearOverlays()
        Using v As New GMapViewer With {.AppTitle = "MBCS_Test", .RegistryName = "Part015GMapViewer", .IsNoCheckWebConnection = True, .IsCacheUsed = False}
            ' Find with True searches all nested child controls by name, and (0) takes the first
            ' match.
            Dim map = CType(v.Controls.Find("GMapControl", True)(0), GMap.NET.WindowsForms.GMapControl)
            Assert.True(map.Overlays.Contains(v.OverlaySelection))
            v.ClearOverlays()
            ' items selected after clearing must land on a layer the map draws
            Assert.True(map.Overlays.Contains(v.OverlaySelection))
        End Using
    End Sub

    <Fact>
    Public Sub GMapViewer_RemoveOverlay_TakesItsCentersOffTheMap()
        Using v As New GMapViewer With {.AppTitle = "MBCS_Test", .RegistryName = "Part015GMapViewer", .IsNoCheckWebConnection = True, .IsCacheUsed = False}
            Dim map = CType(v.Controls.Find("GMapControl", True)(0), GMap.NET.WindowsForms.GMapControl)
            ' The center overlay is kept in a local so that its presence on the map can still be
            ' checked after the layer is removed.
            Dim centers = v.CreateOverlay("Flaechen", DotSpatial.Data.FeatureType.Polygon).OverlayCenter
            v.RemoveOverlay("Flaechen")
            Assert.False(map.Overlays.Contains(centers))
        End Using
    End Sub

    <Fact>
    Public Sub MapViewer_ScaleHintWithDecimals_IsReadBackUnderAnEnglishCulture()
        ' A random eight-character key keeps this value apart from other runs and lets Finally
        ' delete exactly this entry.
        Dim Key As String = "part015_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Dim Reg As New NORNERIO.Standard.BaseClasses.clsRegistry
        ' en-US writes a point as the decimal separator, so the fractional value checks that
        ' storing and reading the hint agree on number format under this culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Using v As New MapViewer()
                v.ScaleHintMax(Key) = 2500.5
                Assert.Equal(2500.5, v.ScaleHintMax(Key))
            End Using
        Finally
            ' The previous culture is restored because later tests may run on the same thread. The
            ' hint is then removed from the current user's registry under this run's key.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Reg.DeleteSubKey(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\WMS-ScaleHints\FormSettings", Key)
        End Try
    End Sub

End Class
