' Tests the export dispatcher for place and observation exports to shapefile and GeoPackage. Each
' test clones the project template into a fresh PostgreSQL database through NewSession. It seeds
' places or observations either with raw SQL or through the observation business class, then sets
' up a clsExport with an export type and that type's property block. After StartExport it reopens
' the written files with DotSpatial or SQLite to check features, attributes and coordinates. The
' schema update in NewSession runs before any row is inserted, and field lists or raster settings
' are assigned before StartExport is called.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: places exported as shapefile / GeoPackage through the export dispatcher (clsExport.StartExport).</summary>
Public Class Part005ShapeExportTests

    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        ' The name carries the first 8 hex digits of a new GUID, e.g. mbcs_shpo_3f9a1c2b, so each
        ' test gets its own database; the hex digits of the N format are lower-case, so the
        ' unquoted name in CREATE DATABASE is taken as written.
        Dim Name = "mbcs_shpo_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Cs comes back through ByRef in bare Npgsql form for the raw connections in the tests,
        ' while the session below is given the same string with a Provider=NPGSQL prefix.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Creates the one-column table named in the SQL when the template lacks it, before the
            ' session connects and UpdateDataBase runs; IF NOT EXISTS leaves a template that
            ' already has it unchanged.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' The connect call reports through ErrorMsg, so asserting it empty stops the test before
        ' UpdateDataBase runs on a failed connection.
        Assert.Equal("", ErrorMsg)
        ' UpdateDataBase brings the cloned schema to the current version; on failure its error
        ' text becomes the assertion message.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        ' The export tests mark the session as a test run and give it a bare Form as main window;
        ' the Darwin Core test in Part005Tests sets the same pair before its export.
        App.TestLauf = True
        App.System.MainWindow = New Form
        Return App
    End Function

    ' A place with its geometry stored as WKB (Geometrietyp 5 = point, 1 = polygon).
    Private Shared Function AddPlace(Cs As String, Name As String, Typ As Integer, G As NetTopologySuite.Geometries.Geometry) As String
        ' Inserts one place row with raw SQL. The centroid fills xWGS84/yWGS84: for the point it
        ' is the point itself, (13.4, 52.5); for the Wald triangle (12,51), (12.1,51), (12.1,51.1)
        ' it is the vertex average, about (12.067, 51.033).
        Dim Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, Flag_Visible, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84, WKB) VALUES (@o, @n, 0, 1, 0, 0, @t, @x, @y, @w)", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("n", Name) : cmd.Parameters.AddWithValue("t", Typ)
                cmd.Parameters.AddWithValue("x", G.Centroid.X) : cmd.Parameters.AddWithValue("y", G.Centroid.Y)
                ' The WKB bytes and the Geometrietyp argument are supplied separately, so callers
                ' keep them consistent by passing 5 with a point and 1 with a polygon.
                cmd.Parameters.AddWithValue("w", New NetTopologySuite.IO.WKBWriter().Write(G))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Returns the GUID braced and upper-cased, e.g. {3F2504E0-4F89-11D3-9A0C-0305E82C3301},
        ' the form the tests hand to clsExport.AddPlace.
        Return "{" & Ort.ToString.ToUpper & "}"
    End Function

    ' Place field list as the dispatcher's ShowAssistent builds it for Shape_Orte / GeoPackage_Orte.
    Private Shared Function OrteFieldList(App As clsApplication) As clsShapeFieldList
        ' The flags are set in the object initializer, so they are already in place when Init runs
        ' on the next line; UseForAllGUIDs applies the one list to every exported place.
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.Orte, .IsInsertOrtsDetails = True, .IsInsertShapeData = True, .IsInsertDetails = True, .UseForAllGUIDs = True}
        List.Init()
        Return List
    End Function

    ' Job: a point place and a polygon place exported as Shape_Orte: two geometry kinds give name_PKT.shp and
    ' name_PLY.shp, each with its place and attribute fields.
    <Fact>
    Public Sub ShapeOrte_PointAndPolygon_GoToSeparateFiles()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim F As New NetTopologySuite.Geometries.GeometryFactory
        ' Progress and the result message box are off so the export runs without dialogs; EPSG
        ' 4326 keeps output in WGS84 degrees, so coordinates are compared directly as 13.4 and
        ' 52.5.
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Shape_Orte, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        Exp.AddPlace(AddPlace(Cs, "Teich", 5, F.CreatePoint(New NetTopologySuite.Geometries.Coordinate(13.4, 52.5))))
        ' The polygon ring lists four coordinates and repeats the first at the end, closing a
        ' triangle.
        Exp.AddPlace(AddPlace(Cs, "Wald", 1, F.CreatePolygon({New NetTopologySuite.Geometries.Coordinate(12, 51), New NetTopologySuite.Geometries.Coordinate(12.1, 51), New NetTopologySuite.Geometries.Coordinate(12.1, 51.1), New NetTopologySuite.Geometries.Coordinate(12, 51)})))
        Exp.Properties_Export_Shape_Orte.ShapeFieldList = OrteFieldList(App)
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "shpo_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        ' This name serves as a base: the assertions below expect the stem to gain _PKT and _PLY
        ' per geometry kind, so orte.shp yields orte_PKT.shp and orte_PLY.shp while orte.shp
        ' itself is not written.
        Exp.FileName = IO.Path.Combine(Dir, "orte.shp")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Pkt = DotSpatial.Data.FeatureSet.Open(IO.Path.Combine(Dir, "orte_PKT.shp"))
        Assert.Equal(1, Pkt.Features.Count)
        ' Both coordinates are rounded to 4 decimals before the tuple comparison to absorb
        ' floating-point drift from the shapefile round trip.
        Assert.Equal((13.4, 52.5), (Math.Round(Pkt.Features(0).Geometry.Coordinate.X, 4), Math.Round(Pkt.Features(0).Geometry.Coordinate.Y, 4)))
        ' Trim removes the space padding of dBase text fields in the attribute table.
        Assert.Equal("Teich", Convert.ToString(Pkt.Features(0).DataRow("Ortsname")).Trim)
        Dim Ply = DotSpatial.Data.FeatureSet.Open(IO.Path.Combine(Dir, "orte_PLY.shp"))
        Assert.Equal(1, Ply.Features.Count)
        Assert.Equal("Wald", Convert.ToString(Ply.Features(0).DataRow("Ortsname")).Trim)
        Assert.False(IO.File.Exists(Exp.FileName))
        IO.Directory.Delete(Dir, True)
    End Sub

    ' Job: one point place exported as GeoPackage_Orte lands as one row in the named layer of the .gpkg.
    <Fact>
    Public Sub GeoPackageOrte_PointPlace_IsRowInLayer()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim F As New NetTopologySuite.Geometries.GeometryFactory
        ' GeoPackage_Orte takes its settings from the same Properties_Export_Shape_Orte block as
        ' the shapefile export; the layer name below is the extra setting.
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.GeoPackage_Orte, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        Exp.AddPlace(AddPlace(Cs, "Teich", 5, F.CreatePoint(New NetTopologySuite.Geometries.Coordinate(13.4, 52.5))))
        Exp.Properties_Export_Shape_Orte.ShapeFieldList = OrteFieldList(App)
        Exp.Properties_Export_Shape_Orte.Geopackage_LayerName = "Orte"
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "gpkgo_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Exp.FileName = IO.Path.Combine(Dir, "orte.gpkg")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        ' A .gpkg is a SQLite file, so the layer is read as table Orte; here the name column is
        ' Ortsbezeichnung, whereas the shapefile test reads Ortsname.
        Using c As New System.Data.SQLite.SQLiteConnection("Data Source=" & Exp.FileName)
            c.Open()
            Using cmd As New System.Data.SQLite.SQLiteCommand("SELECT Ortsbezeichnung, geom FROM Orte", c)
                Using r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal("Teich", r.GetString(0))
                    ' The geom blob uses GeoPackage binary encoding, a header in front of the WKB,
                    ' which is why GeoPackageGeoReader decodes it.
                    Dim P = New NetTopologySuite.IO.GeoPackageGeoReader().Read(CType(r.GetValue(1), Byte()))
                    Assert.Equal((13.4, 52.5), (Math.Round(P.Coordinate.X, 4), Math.Round(P.Coordinate.Y, 4)))
                    ' A second Read returning False proves the layer holds exactly one row.
                    Assert.False(r.Read())
                End Using
            End Using
        End Using
        ' Pooled SQLite connections can keep the file open; clearing the pools lets the directory
        ' be deleted.
        System.Data.SQLite.SQLiteConnection.ClearAllPools()
        IO.Directory.Delete(Dir, True)
    End Sub

    ' Job: two observations in Mecklenburg-Vorpommern exported as Shape_Raster (TK25 sheets, polygons of
    ' occupied cells only) give one cell polygon per sheet holding its species and observation count.
    <Fact>
    Public Sub ShapeRaster_TwoObservations_GiveOccupiedTK25Cells()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The observations stored below refer to species 2001 by ID_Art, and the Amsel
            ' expected in each cell's ArtDeutsch field comes from this row.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Shape_Raster, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        ' The two points differ by 0.69 degrees of longitude and 0.46 of latitude, far more than
        ' one TK25 sheet (10 minutes by 6 minutes, about 0.167 by 0.1 degrees), so they fall on
        ' different sheets and two features are expected.
        For Each p In {(12.1, 54.09), (11.41, 53.63)}
            Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1)}
            ' Store runs the observation class's checks; on refusal, LastCanStoreErrors supplies
            ' the assertion message.
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The position is written afterwards with direct SQL; GUID_Daten goes through its
                ' string form into a Guid for the parameter.
                Using cmd As New NpgsqlCommand("UPDATE tblDaten SET xWGS84 = @x, yWGS84 = @y WHERE GUID_Daten = @g", c)
                    cmd.Parameters.AddWithValue("x", p.Item1) : cmd.Parameters.AddWithValue("y", p.Item2) : cmd.Parameters.AddWithValue("g", Guid.Parse(B.GUID_Daten.ToString))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' Only observations added to this list are exported, which is why exactly two features
            ' result.
            Exp.Observations.Add(B.GUID_Daten)
        Next
        With Exp.Properties_Export_Shape_Raster
            .RasterType = NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_TK_25
            .Genauigkeit = clsEnums.eToleranz.Raster_MTB
            .RasterModus = NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape.eRasterModus.PolygonWithoutEmptyItems
            .IsUseHerausgabe = False
            .IsUseVerwendung = False
        End With
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "shpr_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Exp.FileName = IO.Path.Combine(Dir, "raster.shp")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Shape = DotSpatial.Data.FeatureSet.Open(Exp.FileName)
        Assert.Equal(2, Shape.Features.Count)
        For Each Feature In Shape.Features
            Assert.Equal("Amsel", Convert.ToString(Feature.DataRow("ArtDeutsch")).Trim)
            Assert.Equal(1, Convert.ToInt32(Feature.DataRow("AnzBeobach")))
        Next
        ' Checks that one cell polygon covers the first observation's position, in the 4326
        ' degrees set above.
        Assert.True(Shape.Features.Any(Function(f) f.Geometry.Contains(New NetTopologySuite.Geometries.Point(12.1, 54.09))))
        IO.Directory.Delete(Dir, True)
    End Sub

    ' Job: two observations 500 m apart exported as Shape_Verbreitungsgebiet with a 1000 m buffer give one
    ' merged area polygon around both points.
    <Fact>
    Public Sub ShapeVerbreitungsgebiet_TwoNearObservations_GiveOneArea()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' The logs form is switched off as well, so this export type also runs without any dialog.
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Shape_Verbreitungsgebiet, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False, .IsShowExportLogsForm = False}
        ' 0.0045 degrees of latitude is about 500 m (one degree is about 111 km), so 1000 m
        ' buffers around the two points overlap and merge into one polygon.
        For Each p In {(12.1, 54.09), (12.1, 54.0945)}
            Dim G = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Rows go straight into tblDaten with only GUID, species and coordinates,
                ' bypassing the observation class and its store checks.
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art, xWGS84, yWGS84) VALUES (@g, 2001, @x, @y)", c)
                    cmd.Parameters.AddWithValue("g", G) : cmd.Parameters.AddWithValue("x", p.Item1) : cmd.Parameters.AddWithValue("y", p.Item2)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' The GUID is added braced and upper-cased, the same form AddPlace returns for places.
            Exp.Observations.Add("{" & G.ToString.ToUpper & "}")
        Next
        Exp.Properties_Export_Shape_Verbreitungsgebiet.Puffer = 1000
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "shpv_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Exp.FileName = IO.Path.Combine(Dir, "gebiet.shp")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Shape = DotSpatial.Data.FeatureSet.Open(Exp.FileName)
        Assert.Equal(1, Shape.Features.Count)
        Dim Area = Shape.Features(0).Geometry
        Assert.True(Area.Contains(New NetTopologySuite.Geometries.Point(12.1, 54.09)) AndAlso Area.Contains(New NetTopologySuite.Geometries.Point(12.1, 54.0945)))
        ' At latitude 54 a tenth of a degree east is about 0.1 × 111 km × cos 54° ≈ 6.5 km, far
        ' outside the 1000 m buffer, so this point must lie outside the area.
        Assert.False(Area.Contains(New NetTopologySuite.Geometries.Point(12.2, 54.09)))
        IO.Directory.Delete(Dir, True)
    End Sub

End Class
