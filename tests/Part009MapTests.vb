' Drives the web map window opened through clsMap and the main window's Karte and WebTile-Karte
' modules, and checks layers, markers, info panels and drawn pixels. NewSession gives a bare
' clsApplication on a fresh database with one place, for the clsMap tests. StartMain starts the
' whole program from an admin INI, inserts one place on the program's own connection and puts its
' GUID into the item list p009 that Add_Orte reads. Files reach ribbon commands through
' Part003RibbonMapsTests.Answering or through timers that answer modal forms, and each test
' deletes its temporary folders in Finally.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 009: the map window that "show in map" opens through clsMap.</summary>
Public Class Part009MapTests

    ''' <summary>A new project database with one place, "Celler Teich" at 10.08 / 52.62 (WGS84).</summary>
    Private Shared Function NewSession(GUID_Ort As Guid) As clsApplication
        ' The name goes unquoted into CREATE DATABASE, so it stays a plain identifier: a fixed
        ' prefix and the first eight hex digits of a new GUID.
        Dim Name = "mbcs_p009m_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' Runs on the server connection from TestDb, because the database being created does
            ' not exist yet.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The program's connect call takes the Npgsql connection string behind a Provider=NPGSQL
        ' prefix; error text lands in ErrorMsg, which the next assertion shows on failure.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' xWGS84 is the longitude and yWGS84 the latitude: the first test expects the marker
            ' at Lng 10.08, Lat 52.62.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, xWGS84, yWGS84, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Celler Teich', 10.08, 52.62, 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("o", GUID_Ort)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return App
    End Function

    ' Job: "show in map" of a place: clsMap loads the place and the web map window marks it at its coordinates.
    <Fact>
    Public Sub ShowInMap_Place_IsMarkedAtItsCoordinates()
        Dim GUID_Ort = Guid.NewGuid
        Dim Map As New NORNERIO.MultiBaseCS.UserControls.clsMap With {.Application = NewSession(GUID_Ort)}
        ' With the WebTileServer map type, Show opens the frmMapGMap window the test then looks
        ' up.
        Map.Application.Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WebTileServer
        Try
            ' The place is passed as its GUID in braces form "B", the same form StartMain uses for
            ' the item list.
            Assert.True(Map.AddGeometrie(GUID_Ort.ToString("B"), Color.Red, Color.Red, 1, 30, True))
            Assert.True(Map.Show())
            ' Single throws unless exactly one such window is open, so a map window left from an
            ' earlier call fails here.
            Dim Form = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.UserControls.frmMapGMap).Single()
            ' Pumps pending messages so the window finishes loading and placing its markers before
            ' they are read.
            Application.DoEvents()
            Dim GMap = CType(Form.Controls.Find("GMapControl", True).First(), GMap.NET.WindowsForms.GMapControl)
            Dim Markers = GMap.Overlays.SelectMany(Function(o) o.Markers).ToList()
            ' Markers of all overlays are compared with a tolerance of a millionth of a degree, so
            ' rounding of the stored coordinates does not break the match.
            Assert.Contains(Markers, Function(m) Math.Abs(m.Position.Lng - 10.08) < 0.000001 AndAlso Math.Abs(m.Position.Lat - 52.62) < 0.000001)
        Finally
            Map.Dispose()
        End Try
    End Sub

    ' Job: a point and a polygon drawn together in the web map window are both handed back; the pass that merges
    ' overlapping polygons leaves the point alone.
    <Fact>
    Public Sub UserGeometries_PointBesidePolygon_BothAreReturned()
        Dim GUID_Ort = Guid.NewGuid
        Dim Map As New NORNERIO.MultiBaseCS.UserControls.clsMap With {.Application = NewSession(GUID_Ort)}
        Map.Application.Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WebTileServer
        Try
            Assert.True(Map.AddGeometrie(GUID_Ort.ToString("B"), Color.Red, Color.Red, 1, 30, True))
            Assert.True(Map.Show())
            Dim Form = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.UserControls.frmMapGMap).Single()
            ' Lets the window hold more than one user geometry, so both shapes set below stay.
            Form.AllowUserDrawOnlyOne = False
            Dim Wkt As New NetTopologySuite.IO.WKTReader()
            ' The point at 10 / 52 lies a degree west of the triangle with corners 11/52, 12/52
            ' and 11/53, so they do not touch and the merging pass has nothing to join the point
            ' to.
            Form.SetUserGeometrys(New List(Of NetTopologySuite.Geometries.Geometry) From {Wkt.Read("POINT (10 52)"), Wkt.Read("POLYGON ((11 52, 12 52, 11 53, 11 52))")})
            Dim Result = Form.GetUserGeometries()
            ' Two results, one of each type: the point is neither dropped nor merged into the
            ' polygon.
            Assert.Equal(2, Result.Count)
            Assert.Contains(Result, Function(g) TypeOf g Is NetTopologySuite.Geometries.Point)
            Assert.Contains(Result, Function(g) TypeOf g Is NetTopologySuite.Geometries.Polygon)
        Finally
            Map.Dispose()
        End Try
    End Sub

    ''' <summary>The main program on a new database (admin INI beside it, no splash or connection dialog) with one place (its GUID in the item list "p009").</summary>
    Private Shared Function StartMain(GUID_Ort As Guid, ByRef Folder As String) As NORNERIO.MultiBaseCS.Forms.frmMain
        ' The builder keeps the new name in its Database property, which serves both CREATE
        ' DATABASE and the folder name below.
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = "mbcs_p009k_" & Guid.NewGuid.ToString("N").Substring(0, 8)}
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Cs.Database & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Using c As New NpgsqlConnection(Cs.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The folder outlives the start: it is handed back by reference and each test deletes it
        ' in Finally after closing the main window.
        Folder = IO.Path.Combine(IO.Path.GetTempPath, Cs.Database)
        IO.Directory.CreateDirectory(Folder)
        ' The INI holds the connection under [Default] and sets NoSplashScreen and
        ' NoDataBaseConnectionDialog to 1 under [Admin], so no registry value is touched.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs.ConnectionString & vbCrLf & "[Admin]" & vbCrLf & "NoSplashScreen=1" & vbCrLf & "NoDataBaseConnectionDialog=1" & vbCrLf)
        Dim Start As New clsApplication
        Start.Version.AppPath = Folder
        Dim Main = NORNERIO.MultiBaseCS.Forms.clsStart.StartSession(Start)
        Main.Show()
        ' The place is written after start through the program's own open connection, cast to
        ' NpgsqlConnection, so it lands in the database the program uses; the cast throws if that
        ' connection is of another type.
        Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, xWGS84, yWGS84, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Celler Teich', 10.08, 52.62, 0, 0, 0, 1)", CType(Main.Application.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("o", GUID_Ort)
            cmd.ExecuteNonQuery()
        End Using
        ' Registers the place's GUID, in braces form, under the list name p009, the name the tests
        ' pass to Add_Orte.
        Main.Application.NetObjects.ListOfItems.AddItem("p009", GUID_Ort.ToString("B"))
        Return Main
    End Function

    ' Job: the Karte module page opens from the main window's module selection and shows the places handed to it
    ' (as "show in map" of the places list does: Add_Orte, then RefreshMap) on the map; a single place gets a layer
    ' named after it.
    <Fact>
    Public Sub KarteModule_ShowsPlacesAsMapLayer()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Try
            ' Menu_Clicked opens the module page, which Main.Page then holds.
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Assert.True(Page.Visible)
            Assert.True(Page.Add_Orte("p009", "Teiche"))
            Assert.True(Page.RefreshMap(True, False, False))
            Dim Layers = Page.MapLayers
            ' The layer of a single place is keyed by the place's name, compared without regard to
            ' case; Single fails if not exactly one layer has that key.
            Dim Layer = Enumerable.Range(0, Layers.Count).Select(Function(i) Layers(i)).Single(Function(l) String.Equals(l.Key, "Celler Teich", StringComparison.OrdinalIgnoreCase))
            Assert.Equal(1, Page.NumLayerFeatures(Layer.Key))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the WebTile-Karte module page opens from the module selection and shows a place handed to it on its map.
    <Fact>
    Public Sub WebTileKarteModule_ShowsPlacesOnTheMap()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.MapView)(Main.Page)
            Assert.True(Page.Visible)
            Assert.True(Page.Add_Orte("p009", "Teiche"))
            Assert.True(Page.RefreshMap(True, False, False))
            Dim Layers = Page.MapLayers
            ' The layer keys here are not fixed, so the assertion counts layers holding exactly
            ' one feature and expects one.
            Assert.Equal(1, Enumerable.Range(0, Layers.Count).Select(Function(i) Layers(i)).Count(Function(l) Page.NumLayerFeatures(l.Key) = 1))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: Karte and WebTile-Karte, "Overlays" opens the overlay choice (its designer's resources were missing).
    <Theory>
    <InlineData(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)>
    <InlineData(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)>
    Public Sub Overlays_OpensTheOverlayChoice(Modul As clsEnums.eMenuConstants)
        Dim Folder As String = Nothing, Seen As New List(Of String)
        Dim Main = StartMain(Guid.NewGuid, Folder)
        ' A WinForms timer ticks on the UI thread while a modal dialog runs its own message loop,
        ' so every 200 ms it records the type name of each visible modal form and closes it.
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                        Seen.Add(f.GetType.Name) : f.Close()
                                    Next
                                End Sub
        Try
            Main.Menu_Clicked(Modul)
            ' Started only after the page is open; forms shown before that are not recorded.
            Closer.Start()
            ' Both modules use the same ribbon command; Seen must list exactly one dialog, the
            ' overlay choice.
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_WebTileKarte_OverlayLayers))
            Assert.Equal({"frmSelectOverlayLayers"}, Seen)
        Finally
            ' The timer is disposed before the main window closes, so it no longer closes forms
            ' during teardown.
            Closer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Yields every descendant of type T at all depths, each parent before its own children; the
    ''' control passed in is not itself included.
    ''' </summary>
    Friend Shared Function Descendants(Of T)(c As Control) As IEnumerable(Of T)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is T, {CObj(x)}, {}).Concat(Descendants(Of T)(x))).Cast(Of T)()
    End Function

    ''' <summary>A left click on the map control at a pixel: press and release.</summary>
    Private Shared Sub ClickAt(Map As Control, X As Double, Y As Double)
        ' One click with wheel delta 0; CInt rounds the pixel coordinates to whole numbers, halves
        ' to even.
        Dim Click As New MouseEventArgs(MouseButtons.Left, 1, CInt(X), CInt(Y), 0)
        For Each Name In {"OnMouseDown", "OnMouseUp"}
            ' OnMouseDown and OnMouseUp are protected, so they are fetched from Control by
            ' reflection, and Invoke dispatches to the map control's overrides. No mouse message
            ' is sent, so only the MouseDown and MouseUp paths run.
            GetType(Control).GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Map, {Click})
        Next
    End Sub

    ''' <summary>
    ''' Converts by numeric value, so the eMapsFilesCommand member must carry the value
    ''' RunRibbonCommand knows as an eMenuConstants member.
    ''' </summary>
    Private Shared Function Command(c As NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand) As clsEnums.eMenuConstants
        Return CType(c, clsEnums.eMenuConstants)
    End Function

    ' Job: Karte, "Geo-Package hinzufügen" with a GeoPackage in a folder whose name has capital letters (as
    ' ~/Desktop): its one layer is shown with its points.
    <Fact>
    Public Sub Karte_AddGeoPackage_FolderWithCapitals_AddsLayer()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = TeicheGeoPackage()
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            ' Answering answers the file dialog the command opens with FileName while the command
            ' runs.
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.Karte_Add_GeoPackage))))
            Assert.Equal(1, Page.MapLayers.Count)
            ' Three features, the three points of the layer Teiche.
            Assert.Equal(3, Page.NumLayerFeatures(Page.MapLayers.Layer(0).Key))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: Karte, "Geo-Package hinzufügen" with a GeoPackage of two layers: the layer dialog offers both in its
    ' list, and the layer the user picks there is shown with its points.
    <Fact>
    Public Sub Karte_AddGeoPackage_TwoLayers_PickedLayerIsAdded()
        Dim Folder As String = Nothing, Offered As List(Of String) = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath, "P009Maps_" & Guid.NewGuid.ToString("N"), "Gebiete.gpkg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FileName))
        Dim Package As New NORNERIO.Standard.GIS.clsGeoPackage(FileName)
        ' Points along latitude 52.5 from 13.41 eastward: n = 2 writes Wiesen with two points, n =
        ' 3 writes Teiche with three, so the feature count tells which layer was added.
        For n = 2 To 3
            Dim Points As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
            For i = 1 To n
                Points.AddFeature(New DotSpatial.Data.Feature(New NetTopologySuite.Geometries.GeometryFactory().CreatePoint(New NetTopologySuite.Geometries.Coordinate(13.4 + i * 0.01, 52.5))))
            Next
            Assert.True(Package.AddFeatureSet(Points, 4326, If(n = 2, "Wiesen", "Teiche")))
        Next
        ' The package is closed before the program opens the file.
        Package.Dispose()
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    ' Only the topmost visible modal form, the last in OpenForms,
                                    ' is looked at.
                                    Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Exit Sub
                                    ' A file dialog's window is recognised by a non-public field
                                    ' named owner holding a FileDialog; on other form types
                                    ' GetField returns Nothing and ?. gives Nothing. After a file
                                    ' dialog the timer keeps running, so the layer dialog is
                                    ' answered on a later tick.
                                    Dim Owner = f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                                    If TypeOf Owner Is FileDialog Then TestDb.OpenInFileDialog(Owner, FileName) : Exit Sub
                                    ' From here on the timer is stopped, so the layer dialog is
                                    ' handled once; a modal form without a visible ComboBox is
                                    ' closed instead.
                                    Answer.Stop()
                                    Dim Box = Descendants(Of ComboBox)(f).FirstOrDefault(Function(b) b.Visible)
                                    If Box Is Nothing Then f.Close() : Exit Sub
                                    Offered = Box.Items.Cast(Of Object).Select(Function(x) x.ToString).ToList
                                    ' The item is selected while the list is dropped down, and the
                                    ' list is closed before OK is clicked.
                                    Box.DroppedDown = True
                                    Box.SelectedIndex = Offered.IndexOf("Wiesen")
                                    Box.DroppedDown = False
                                    StandInClickTests.MouseClick(f.Controls.Find("cmdOK", True)(0))
                                End Sub
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Answer.Start()
            Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.Karte_Add_GeoPackage)))
            ' The dialog lists a no-choice entry first and then the layers by name, Teiche before
            ' Wiesen, though Wiesen was written first.
            Assert.Equal({"- keine Auswahl -", "Teiche", "Wiesen"}, Offered)
            Assert.Equal(1, Page.MapLayers.Count)
            ' Two features: the layer Wiesen was added, not Teiche.
            Assert.Equal(2, Page.NumLayerFeatures(Page.MapLayers.Layer(0).Key))
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: Karte, "Shape-Datei hinzufügen" with a shapefile in ETRS89 / UTM 32N: its points are shown, in place.
    <Fact>
    Public Sub Karte_AddShapeFile_Utm_ShowsItsPoints()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = Part003RibbonMapsTests.WriteShapefile(True)
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.Karte_Add_ShapeFile))))
            Assert.Equal(3, Page.NumLayerFeatures(Page.MapLayers.Layer(0).Key))
            Dim Markers = Descendants(Of GMap.NET.WindowsForms.GMapControl)(Page).First().Overlays.SelectMany(Function(o) o.Markers).ToList()
            ' All three markers must sit near 9.01 E, 52.5 N, so the UTM coordinates are shown as
            ' latitude and longitude.
            Assert.Equal(3, Markers.Where(Function(m) Math.Abs(m.Position.Lng - 9.01) < 0.02 AndAlso Math.Abs(m.Position.Lat - 52.5) < 0.1).Count())
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: WebTile-Karte, "Informationen": a click on a place shown in the map lists that place in the map's place info.
    <Fact>
    Public Sub WebTileKarte_Identify_ListsThePlaceClicked()
        Dim Folder As String = Nothing, Place = Guid.NewGuid
        Dim Main = StartMain(Place, Folder)
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.MapView)(Main.Page)
            Assert.True(Page.Add_Orte("p009", "Teiche"))
            Assert.True(Page.RefreshMap(True, False, False))
            ' Switches the page into identify mode before the click.
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_WebTileKarte_Identify))
            Dim Viewer = Descendants(Of NORNERIO.Standard.GIS.MapViewer)(Page).Single()
            ' MapControl is non-public, so the viewer's inner map control, which the coordinate
            ' conversion and the click need, is read by reflection.
            Dim Map As NORNERIO.Standard.WebTile.Steuerung.WebTileViewer = Viewer.GetType().GetProperty("MapControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Viewer)
            ' PunktLatLng takes the latitude first; NachBildschirm turns the place's position into
            ' a pixel of the map control.
            Dim At = Map.NachBildschirm(New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(52.62, 10.08))
            ClickAt(Map, At.X, At.Y)
            Dim Info = Descendants(Of NORNERIO.MultiBaseCS.UserControls.DevEx.Ort_Info)(Page).First()
            Assert.True(Info.Visible)
            ' The panel lists exactly the one place clicked.
            Assert.Equal(Place, Guid.Parse(Assert.Single(Info.Items).GUID))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: WebTile-Karte, "Kartenprojekt speichern", then "Kartenprojekt öffnen" of that file: the project opens
    ' complete, on its background map.
    <Fact>
    Public Sub WebTileKarte_Projekt_ReopensOnItsBackground()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = Part003RibbonMapsTests.WriteShapefile()
        ' The project file sits beside the shapefile, so the Finally block removes both with one
        ' folder.
        Dim Project = IO.Path.ChangeExtension(FileName, "mbmap")
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.MapView)(Main.Page)
            ' The background's identifier is read before any layer is added; it must not be 0 and
            ' must come back the same after reopening.
            Dim Background = Descendants(Of NORNERIO.Standard.GIS.MapViewer)(Page).Single().HintergrundKennung
            Assert.NotEqual("0", Background)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Add_Geodaten))))
            Part003RibbonMapsTests.Answering(Project, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Projekt_Speichern))))
            ' Add, save and open each get a file answered; the texts seen while opening must not
            ' report an incomplete project.
            Dim Seen = Part003RibbonMapsTests.Answering(Project, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Projekt_Oeffnen))))
            Assert.DoesNotContain(Seen, Function(s) s.Contains("unvollständig"))
            ' After reopening the page holds one layer, not the old one plus the reopened one.
            Assert.Equal(1, Page.MapLayers.Count)
            Assert.Equal(Background, Descendants(Of NORNERIO.Standard.GIS.MapViewer)(Page).Single().HintergrundKennung)
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: WebTile-Karte, "Geodaten hinzufügen" with a one-layer GeoPackage: its layer is shown with its points.
    <Fact>
    Public Sub WebTileKarte_AddGeoPackage_AddsLayer()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = TeicheGeoPackage()
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.MapView)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Add_Geodaten))))
            Assert.Equal(1, Page.MapLayers.Count)
            Assert.Equal(3, Page.NumLayerFeatures(Page.MapLayers.Layer(0).Key))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: Karte, "Geo-Package hinzufügen", then WebTile-Karte, "Geodaten hinzufügen", with a GeoPackage of a line
    ' layer (geometry type MULTILINESTRING): on each map its layer is shown with its three lines.
    <Fact>
    Public Sub KarteUndWebTileKarte_AddGeoPackage_LineLayer_AddsLayer()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        ' True writes three lines instead of points into the layer Teiche.
        Dim FileName = TeicheGeoPackage(True)
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Karte = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.Karte_Add_GeoPackage))))
            Assert.Equal(1, Karte.MapLayers.Count)
            Assert.Equal(3, Karte.NumLayerFeatures(Karte.MapLayers.Layer(0).Key))
            ' The same file then goes to the other module page, which must also show just that one
            ' layer.
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim WebTile = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.MapView)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Add_Geodaten))))
            Assert.Equal(1, WebTile.MapLayers.Count)
            Assert.Equal(3, WebTile.NumLayerFeatures(WebTile.MapLayers.Layer(0).Key))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: WebTile-Karte, "Geodaten hinzufügen" with a GeoPackage whose layer has a geometry type the reader does
    ' not take (GEOMETRYCOLLECTION): no "Specified cast is not valid" (the map is not reported incompletely updated).
    <Fact>
    Public Sub WebTileKarte_AddGeoPackage_UnreadGeometryType_NoCastError()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = TeicheGeoPackage()
        ' Rewrites the declared geometry type of every row of the GeoPackage table
        ' gpkg_geometry_columns; the stored geometries stay points.
        Using c As New System.Data.SQLite.SQLiteConnection("Data Source=" & FileName)
            c.Open()
            Using cmd As New System.Data.SQLite.SQLiteCommand("UPDATE gpkg_geometry_columns SET geometry_type_name='GEOMETRYCOLLECTION'", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' System.Data.SQLite keeps closed connections pooled; clearing the pools releases the file
        ' before the program opens it and before the folder is deleted.
        System.Data.SQLite.SQLiteConnection.ClearAllPools()
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Seen = Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Add_Geodaten))))
            ' Only the absence of the incomplete-update message is checked; no layer count is
            ' required.
            Assert.DoesNotContain(Seen, Function(x) x.Contains("nicht vollständig"))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: Karte, "Informationen" reports on the layer chosen in the navigator's layer list: with two place
    ' layers, a click on the place of the chosen one (not the first) lists that place.
    <Fact>
    Public Sub Karte_Identify_UsesTheLayerChosenInTheLayerList()
        Dim Folder As String = Nothing, Place = Guid.NewGuid, Other = Guid.NewGuid
        Dim Main = StartMain(Place, Folder)
        Try
            ' A second place, Seeufer at 13.4 / 52.5, registered in its own item list p009b.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, xWGS84, yWGS84, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 2, 'Seeufer', 13.4, 52.5, 0, 0, 0, 1)", CType(Main.Application.Database.OLEDBConnection, NpgsqlConnection))
                cmd.Parameters.AddWithValue("o", Other)
                cmd.ExecuteNonQuery()
            End Using
            Main.Application.NetObjects.ListOfItems.AddItem("p009b", Other.ToString("B"))
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Assert.True(Page.Add_Orte("p009", "Teiche"))
            Assert.True(Page.Add_Orte("p009b", "Seen"))
            Assert.True(Page.RefreshMap(True, False, False))
            Assert.Equal(2, Page.MapLayers.Count)
            ' Layer(1) is taken whatever place it holds; IsOther tells whether that is Seeufer, so
            ' the click and the expected GUID both follow the chosen layer.
            Dim Chosen = Page.MapLayers.Layer(1).Key
            Dim IsOther = String.Equals(Chosen, "Seeufer", StringComparison.OrdinalIgnoreCase)
            ' A click on that layer in the navigator's layer list.
            Dim List = Descendants(Of NORNERIO.MultiBaseCS.UserControls.MapLayers)(Main.Navigator).Select(Function(l) Descendants(Of ListBox)(l).Single()).
                Single(Function(l) l.Items.Cast(Of Object).Any(Function(i) CStr(i.Tag) = Chosen))
            ' The click goes to the centre of that item's rectangle in the ListBox.
            Dim Row = List.GetItemRectangle(List.Items.Cast(Of Object).ToList().FindIndex(Function(i) CStr(i.Tag) = Chosen))
            ClickAt(List, Row.X + Row.Width / 2, Row.Y + Row.Height / 2)
            ' The click alone must have made the chosen layer the navigator's selection.
            Assert.Equal(Chosen, Main.Navigator.SelectedLayerKey(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Karte))
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_WebTileKarte_Identify))
            Dim Map = Descendants(Of GMap.NET.WindowsForms.GMapControl)(Page).First()
            ' FromLatLngToLocal gives the pixel in the map control of the chosen layer's place.
            Dim At = Map.FromLatLngToLocal(If(IsOther, New GMap.NET.PointLatLng(52.5, 13.4), New GMap.NET.PointLatLng(52.62, 10.08)))
            ClickAt(Map, At.X, At.Y)
            Dim Info = Descendants(Of NORNERIO.MultiBaseCS.UserControls.Ort_Info)(Page).First()
            Assert.True(Info.Visible)
            ' The info panel lists only the place of the chosen layer.
            Assert.Equal(If(IsOther, Other, Place), Guid.Parse(Assert.Single(Info.Items).GUID))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: WebTile-Karte, "Beschriftung" on a point shapefile's layer, the field chosen in the label dialog
    ' (the first it offers, "Name"; the colour magenta): the points' labels are drawn on the map.
    <Fact>
    Public Sub WebTileKarte_Beschriftung_DrawsThePointsLabels()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = Part003RibbonMapsTests.WriteShapefile()
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    ' Each tick looks for a visible modal frmBeschriftung, sets
                                    ' its font colour to magenta and closes it by setting
                                    ' DialogResult to OK; the timer runs until the command
                                    ' returns.
                                    Dim f = TryCast(Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible), NORNERIO.MultiBaseCS.UserControls.DevEx.frmBeschriftung)
                                    If f Is Nothing Then Exit Sub
                                    f.Schriftfarbe = Color.Magenta
                                    f.DialogResult = DialogResult.OK
                                End Sub
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.MapView)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Add_Geodaten))))
            ' The shapefile's layer is made the navigator's selection before the label command
            ' runs.
            Main.Navigator.SelectedLayerKey(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.WebTileKarte) = Page.MapLayers.Layer(0).Key
            Answer.Start()
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetBeschriftung))
            Answer.Stop()
            Dim Viewer = Descendants(Of NORNERIO.Standard.GIS.MapViewer)(Page).Single()
            ' The first field the dialog offers, Name, becomes the layer's label field.
            Assert.Equal("Name", Viewer.Overlay(Page.MapLayers.Layer(0).Key).LabelField)
            Dim Map As NORNERIO.Standard.WebTile.Steuerung.WebTileViewer = Viewer.GetType().GetProperty("MapControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Viewer)
            ' Counts pixels with red and blue above 200 and green below 80, a range that takes the
            ' magenta labels; more than 30 must be found.
            Dim Magenta = Pixels(Map, Function(c) c.R > 200 AndAlso c.G < 80 AndAlso c.B > 200)
            Assert.True(Magenta > 30, Magenta & " magenta pixels")
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: WebTile-Karte, "Geodaten hinzufügen" of a GPX file with waypoints, its layer "track.gpx - Wegpunkte"
    ' chosen, "Informationen", a click on a waypoint: the panel's Feld and Wert columns take the widths the panel gives
    ' them (40 % / 60 % of the grid less its scroll bar).
    <Fact>
    Public Sub WebTileKarte_IdentifyGpxWaypoint_ShowsFieldAndValueWide()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath, "P009Maps_" & Guid.NewGuid.ToString("N"), "track.gpx")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FileName))
        ' Two named waypoints, the first at 52.5 / 13.4, and a track through the same points; the
        ' waypoint layer is picked below by its caption.
        IO.File.WriteAllText(FileName, "<?xml version=""1.0""?><gpx version=""1.1"" creator=""t"" xmlns=""http://www.topografix.com/GPX/1/1""><wpt lat=""52.5"" lon=""13.4""><name>Teich</name></wpt><wpt lat=""52.52"" lon=""13.45""><name>Ufer</name></wpt>" &
                                       "<trk><name>Weg</name><trkseg><trkpt lat=""52.5"" lon=""13.4""/><trkpt lat=""52.52"" lon=""13.45""/></trkseg></trk></gpx>")
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.MapView)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.WebTileKarte_Add_Geodaten))))
            ' Exactly one layer's caption may contain Wegpunkte.
            Dim Layer = Enumerable.Range(0, Page.MapLayers.Count).Select(Function(i) Page.MapLayers.Layer(i)).Single(Function(l) l.Caption.Contains("Wegpunkte"))
            Main.Navigator.SelectedLayerKey(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.WebTileKarte) = Layer.Key
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_WebTileKarte_Identify))
            Dim Viewer = Descendants(Of NORNERIO.Standard.GIS.MapViewer)(Page).Single()
            Dim Map As NORNERIO.Standard.WebTile.Steuerung.WebTileViewer = Viewer.GetType().GetProperty("MapControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Viewer)
            Dim At = Map.NachBildschirm(New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(52.5, 13.4))
            ClickAt(Map, At.X, At.Y)
            ' Lets the info panel lay out its grid before the widths are read.
            Application.DoEvents()
            Dim Info = Descendants(Of NORNERIO.MultiBaseCS.UserControls.DevEx.Shape_Info)(Page).First()
            Assert.True(Info.Visible)
            Dim Grid = Descendants(Of NORNERIO.Standard.Controls.DevEx.GridEx)(Info).First()
            ' The columns share the grid width less the system's vertical scroll bar width: for a
            ' 300 px grid and a 17 px bar, 283 gives 113 for Feld (113.2) and 170 for Wert
            ' (169.8); Math.Round rounds halves to even.
            Dim Breite = Grid.Width - SystemInformation.VerticalScrollBarWidth
            Assert.Equal({CInt(Math.Round(Breite * 0.4)), CInt(Math.Round(Breite * 0.6))}, {Grid.SpalteBreite("Feld"), Grid.SpalteBreite("Wert")})
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: Karte, "Beschriftung" on a point shapefile's layer, the field picked in the label field dialog
    ' ("Name"): the points' labels are drawn on the map (in the layer's dark grey).
    <Fact>
    Public Sub Karte_Beschriftung_DrawsThePointsLabels()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = Part003RibbonMapsTests.WriteShapefile()
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    ' The label field dialog here is a frmInput; the timer stops
                                    ' on the first one seen, so it is answered once.
                                    Dim f = TryCast(Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible), NORNERIO.Standard.Components.Forms.frmInput)
                                    If f Is Nothing Then Exit Sub
                                    Answer.Stop()
                                    Dim Box = Descendants(Of ComboBox)(f).First(Function(b) b.Visible)
                                    ' Selects the entry whose text is Name; if it is missing,
                                    ' IndexOf gives -1 and nothing is selected.
                                    Box.SelectedIndex = Box.Items.Cast(Of Object).Select(Function(x) x.ToString).ToList.IndexOf("Name")
                                    StandInClickTests.MouseClick(f.Controls.Find("cmdOK", True)(0))
                                End Sub
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.Karte_Add_ShapeFile))))
            Main.Navigator.SelectedLayerKey(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Karte) = Page.MapLayers.Layer(0).Key
            Answer.Start()
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetBeschriftung))
            Dim Map = Descendants(Of GMap.NET.WindowsForms.GMapControl)(Page).First()
            ' Counts pixels whose red, green and blue are all below 80, the dark grey the labels
            ' are drawn in.
            Dim Grey = Pixels(Map, Function(c) c.R < 80 AndAlso c.G < 80 AndAlso c.B < 80)
            Assert.True(Grey > 30, Grey & " dark grey pixels")
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: Karte, "Shape-Datei hinzufügen" with a shapefile whose dBASE header names Windows ANSI (language
    ' driver 0x57) and that has no .cpg, then "Informationen" on its point: the place's name reads "Münster".
    <Fact>
    Public Sub Karte_AddShapeFile_AnsiHeaderWithoutCpg_IdentifyShowsUmlauts()
        Dim Folder As String = Nothing
        Dim Main = StartMain(Guid.NewGuid, Folder)
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath, "P009Maps_" & Guid.NewGuid.ToString("N"), "orte.shp")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FileName))
        Dim Feature As New NetTopologySuite.Features.Feature(New NetTopologySuite.Geometries.GeometryFactory().CreatePoint(New NetTopologySuite.Geometries.Coordinate(7.62, 51.96)), New NetTopologySuite.Features.AttributesTable From {{"Name", "Münster"}})
        ' One point with the attribute Name, written in code page 1252 with a WGS84 projection
        ' file.
        NetTopologySuite.IO.Esri.Shapefile.WriteAllFeatures({Feature}, FileName, DotSpatial.Projections.ProjectionInfo.FromEpsgCode(4326).ToEsriString(), System.Text.Encoding.GetEncoding(1252))
        ' Without a .cpg the reader has to take the encoding from the dBASE header.
        IO.File.Delete(IO.Path.ChangeExtension(FileName, ".cpg"))
        Using Dbf = IO.File.OpenWrite(IO.Path.ChangeExtension(FileName, ".dbf"))
            ' Byte 29 of a dBASE header is its language driver byte; OpenWrite does not truncate,
            ' so only that byte changes.
            Dbf.Position = 29
            Dbf.WriteByte(&H57)
        End Using
        Try
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Part003RibbonMapsTests.Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(NORNERIO.MultiBaseCS.Forms.frmMain.eMapsFilesCommand.Karte_Add_ShapeFile))))
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_WebTileKarte_Identify))
            Dim Map = Descendants(Of GMap.NET.WindowsForms.GMapControl)(Page).First()
            Dim At = Map.FromLatLngToLocal(New GMap.NET.PointLatLng(51.96, 7.62))
            ClickAt(Map, At.X, At.Y)
            Dim Info = Descendants(Of NORNERIO.MultiBaseCS.UserControls.Shape_Info)(Page).First()
            Assert.True(Info.Visible)
            Dim Grid = Descendants(Of NORNERIO.Standard.Controls.GridGroupingEx)(Info).First()
            ' The Wert column of the info grid must hold the name with its umlaut read correctly.
            Assert.Contains("Münster", Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(r) CStr(r.Item("Wert"))))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' A GeoPackage with the layer "Teiche" of three points (or, with Linien, three lines north from them), in a new folder with capitals.
    Private Shared Function TeicheGeoPackage(Optional Linien As Boolean = False) As String
        ' Each call gets its own folder, with capitals in its name, so the caller can delete it
        ' whole.
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath, "P009Maps_" & Guid.NewGuid.ToString("N"), "Teiche.gpkg")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FileName))
        Dim Points As New DotSpatial.Data.FeatureSet(If(Linien, DotSpatial.Data.FeatureType.Line, DotSpatial.Data.FeatureType.Point))
        Dim Factory As New NetTopologySuite.Geometries.GeometryFactory
        For i = 0 To 2
            ' Features sit at 13.40, 13.41 and 13.42 E on 52.5 N; with Linien each runs north to
            ' 52.51.
            Dim At As New NetTopologySuite.Geometries.Coordinate(13.4 + i * 0.01, 52.5)
            ' The CType gives both branches of If the common type Geometry.
            Points.AddFeature(If(Linien, CType(Factory.CreateLineString({At, New NetTopologySuite.Geometries.Coordinate(At.X, 52.51)}), NetTopologySuite.Geometries.Geometry), Factory.CreatePoint(At)))
        Next
        Dim Package As New NORNERIO.Standard.GIS.clsGeoPackage(FileName)
        Assert.True(Package.AddFeatureSet(Points, 4326, "Teiche"))
        ' Closes the package so the program can open the file.
        Package.Dispose()
        Return FileName
    End Function

    ' The pixels of the map's drawing that have the colour asked for.
    Private Shared Function Pixels(Map As Control, IsColour As Func(Of Color, Boolean)) As Integer
        ' DrawToBitmap renders the control at its current size into a new bitmap, and each pixel
        ' is then tested. The function's own name is the counter, starting at 0; an 800 by 600 map
        ' takes 480,000 GetPixel calls.
        Using b As New Bitmap(Map.Width, Map.Height)
            Map.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            For x = 0 To b.Width - 1
                For y = 0 To b.Height - 1
                    If IsColour(b.GetPixel(x, y)) Then Pixels += 1
                Next
            Next
        End Using
    End Function

End Class
