' These tests drive the Karte map page, the Auswertung page, the map-template dialog and the
' tile-cache editor through real forms. Most of them run on a new PostgreSQL database: OpenKarte
' or Part003NavigationTests.Start returns the connection string, and Execute uses it to seed rows
' with parameters @p0, @p1 and so on. Dialogs that the code under test opens are answered or
' closed by WinForms timers that poll Application.OpenForms, so a test fails instead of hanging.
' Finally blocks close each window and delete the temporary files, folders or cache connections.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>The Karte page's identify, TK25 grid and WKT layer, the Auswertung over the whole
''' database, the map template made in the program and the tile cache editor's export.</summary>
Public Class KartePageTests

    ''' <summary>
    ''' Opens a connection for each call, so any test database can be seeded. Several statements
    ''' separated by semicolons run as one command, as the Auswertung test does.
    ''' </summary>
    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                ' Each value is bound as "p" plus its index, so the SQL must name them @p0, @p1
                ' and so on, in the same order as the arguments.
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The main window on a new database (Part003NavigationTests.Start), shown, with the Karte page open.</summary>
    Private Shared Function OpenKarte(ByRef Main As frmMain, ByRef Cs As String) As GMapMap
        ' Main and Cs come back ByRef, so the caller's Finally can close the window even when a
        ' later assertion throws.
        Main = Part003NavigationTests.Start(Cs)
        Main.Show()
        Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Karte)
        ' Assert.IsType both checks that the open page is the map and returns it already cast.
        Return Assert.IsType(Of GMapMap)(Main.Page)
    End Function

    Private Shared Function MapControl(Page As GMapMap) As GMapControl
        ' The search looks through nested controls as well, and First throws when no control has
        ' that name, which fails the test.
        Return CType(Page.Controls.Find("GMapControl", True).First(), GMapControl)
    End Function

    ' Job: Karte, "Informationen": a click on a place shown in the map lists that place in the map's place info.
    <Fact>
    Public Sub Karte_Identify_ListsThePlaceClicked()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        Try
            Dim Page = OpenKarte(Main, Cs)
            Dim Place = Guid.NewGuid
            ' The place is stored at x 10.08, y 52.62. The click below is computed from this same
            ' point, and the GUID is the only bound value.
            Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, xWGS84, yWGS84, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p0, 1, 'Celler Teich', 10.08, 52.62, 0, 0, 0, 1)", Place)
            ' The GUID goes into the list "karte_identify" in braced "B" form, and Add_Orte is
            ' then given the same list name.
            Main.Application.NetObjects.ListOfItems.AddItem("karte_identify", Place.ToString("B"))
            Assert.True(Page.Add_Orte("karte_identify", "Teiche"))
            Assert.True(Page.RefreshMap(True, False, False))
            ' The identify command runs before the simulated click, so the click reaches the map
            ' with that tool active.
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_WebTileKarte_Identify))

            ' A left click on the place: press and release at its pixel.
            Dim Map = MapControl(Page)
            ' PointLatLng takes latitude first (52.62, 10.08), the reverse of the x/y order in the
            ' INSERT. The result is in control pixels for the current view.
            Dim At = Map.FromLatLngToLocal(New PointLatLng(52.62, 10.08))
            Dim Click As New MouseEventArgs(MouseButtons.Left, 1, CInt(At.X), CInt(At.Y), 0)
            ' OnMouseDown and OnMouseUp are protected members of Control, so they are invoked by
            ' reflection. A press and a release at the same pixel make one left click.
            For Each Name In {"OnMouseDown", "OnMouseUp"}
                GetType(Control).GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Map, {Click})
            Next

            Dim Info = CType(Page.Controls.Find("Ort_Info", True).First(), Ort_Info)
            Assert.True(Info.Visible)
            ' Assert.Single fails unless exactly one place is listed. Its GUID text is parsed, so
            ' the braced or unbraced form does not matter.
            Assert.Equal(Place, Guid.Parse(Assert.Single(Info.Items).GUID))
        Finally
            ' The null-conditional calls skip Close and Dispose when Start threw before Main was
            ' assigned.
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ''' <summary>Red pixels of the map as it draws itself at 13.4 E / 52.5 N, zoom 11 (a TK25 sheet is some 240 px wide there).</summary>
    Private Shared Function RedPixels(Map As GMapControl) As Integer
        ' Position and zoom are set on each call, so every count is taken of the same view.
        Map.Position = New PointLatLng(52.5, 13.4)
        Map.Zoom = 11
        Dim n = 0
        Using b As New Bitmap(Map.Width, Map.Height)
            Map.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            ' Only every second column is sampled, so the counts compared below cover about half
            ' of the pixels.
            For x = 0 To b.Width - 1 Step 2
                For y = 0 To b.Height - 1
                    Dim c = b.GetPixel(x, y)
                    ' Red means R above 200 with G and B below 80. For example, (255,0,0) counts,
                    ' while pink (255,128,128) does not.
                    If c.R > 200 AndAlso c.G < 80 AndAlso c.B < 80 Then n += 1
                Next
            Next
        End Using
        Return n
    End Function

    ' Job: Karte, "TK25-Gitter" on: the TK25 sheets in view are drawn over the map; off again: gone.
    <Fact>
    Public Sub Karte_TK25Gitter_DrawsTheSheetsInView()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        Try
            Dim Page = OpenKarte(Main, Cs)
            Dim Map = MapControl(Page)
            ' The command toggles the grid, so when the stored setting starts it on, one run
            ' switches it off and gives a known starting state.
            If Page.IsShowRaster Then Main.RunRibbonCommand(eMenuConstants.cMenu_Karte_TK25Gitter)
            Assert.Equal(0, RedPixels(Map))
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Karte_TK25Gitter))
            Assert.True(Page.IsShowRaster)
            ' More than 500 sampled red pixels means grid lines were drawn over the view.
            Assert.True(RedPixels(Map) > 500)
            ' The same command run a second time switches the grid off again.
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Karte_TK25Gitter))
            Assert.Equal(0, RedPixels(Map))
        Finally
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ' Job: Karte, "Geometrie hinzufügen (WKT)" with a text that is no geometry: the page warns once and goes on
    ' (no layer added), the program is not ended.
    <Fact>
    Public Sub Karte_AddWKT_TextThatIsNoGeometry_Warns()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        Dim Seen As New List(Of String)
        Try
            Dim Page = OpenKarte(Main, Cs)
            ' A WinForms timer ticks through the message loop, which keeps running while a modal
            ' dialog is open. This lets the handler answer dialogs opened inside RunRibbonCommand.
            Dim Answer As New Timer With {.Interval = 200}
            AddHandler Answer.Tick, Sub()
                                        ' The last visible modal form is taken as the dialog on
                                        ' top, and each one seen is recorded by type name so their
                                        ' order can be checked.
                                        Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                        If f Is Nothing Then Exit Sub
                                        Seen.Add(f.GetType.Name)
                                        Dim Input = TryCast(f, NORNERIO.Standard.Components.Forms.frmInputExt)
                                        If Input IsNot Nothing Then
                                            ' The input dialog gets text that is no geometry and
                                            ' is confirmed by setting DialogResult, which closes a
                                            ' modal form. Any other dialog is closed.
                                            Input.Value = "keine Geometrie"
                                            Input.DialogResult = DialogResult.OK
                                        Else
                                            f.Close()
                                        End If
                                    End Sub
            Try
                Answer.Start()
                ' Karte_Add_WKT is an eMapsFilesCommand value cast to eMenuConstants, so it goes
                ' through the same ribbon dispatcher.
                Assert.True(Main.RunRibbonCommand(CType(frmMain.eMapsFilesCommand.Karte_Add_WKT, eMenuConstants)))
            Finally
                Answer.Dispose()
            End Try
            ' Exactly the input dialog and one message box, in this order. A second warning would
            ' add an entry and fail the test.
            Assert.Equal({"frmInputExt", "MessageBoxForm"}, Seen)
            ' The WKT layer must stay empty because nothing could be parsed.
            Assert.Equal(0, Page.NumLayerFeatures("#WKTItems#"))
        Finally
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ' Job: Auswertung with "Gesamte Datenbank" (no list handed over): the grouped species list finds the
    ' observation entered, and the Rasterfrequenz counts it instead of refusing for want of data.
    <Fact>
    Public Sub Auswertung_GesamteDatenbank_FindsTheObservations()
        Dim Main As frmMain = Nothing, Cs As String = Nothing
        ' A refusal is a message box: closed, so the test fails instead of waiting.
        Dim Closer As New Timer With {.Interval = 500}
        AddHandler Closer.Tick, Sub()
                                    ' Message boxes are matched by a form type declared inside
                                    ' MessageBox. ToList copies the matches first, because closing
                                    ' forms changes OpenForms during the loop.
                                    For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList() : m.Close() : Next
                                End Sub
        Try
            ' The timer starts before the window, so a message box during startup is closed too.
            Closer.Start()
            Main = Part003NavigationTests.Start(Cs)
            Main.Show()
            ' @p0 is the species GUID for 1001 Laubfrosch, @p1 is the observation's GUID, and @p2
            ' is its date. The observation lies at 13.4 E, 52.52 N in 2023.
            Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_ArtenTyp) VALUES (1001, @p0, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1, 140);" &
                        "INSERT INTO tblDaten (GUID_Daten, ID_Art, ID_Kategorie, Datum, Jahr, xWGS84, yWGS84) VALUES (@p1, 1001, 1, @p2, 2023, 13.4, 52.52)", Guid.NewGuid, Guid.NewGuid, New Date(2023, 5, 1))
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False
            ' DataBase mode makes the analysis read the whole database instead of a list handed
            ' over to it.
            Page.DataSourceMode = eDataSourceMode.DataBase

            ' LastErrorMsg is the assertion message, so a refusal shows the page's own reason.
            Assert.True(Page.DoAnalysis(eAnalysisType.GruppierteArtenliste, 0), Page.LastErrorMsg)
            ' The grouped list must hold exactly one row, the species of the one observation.
            Assert.Equal("Laubfrosch", Assert.Single(CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow))("Art_Deutsch"))

            ' The Rasterfrequenz wizard's choices: Berlin, one period from 2000.
            For Each Choice In {("_Bundesland", CObj(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Berlin)), ("_StartZeitraum1", CObj(2000))}
                ' The wizard's choices are private fields, set by name through reflection: the
                ' state Berlin and 2000 as the start of the first period.
                GetType(ctlAnalysis).GetField(Choice.Item1, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Page, Choice.Item2)
            Next
            Assert.True(Page.DoAnalysis(eAnalysisType.Rasterfrequenz, 0), Page.LastErrorMsg)
            Assert.Equal("Rasterfrequenz", Page.Title)
            ' The observation is counted: its sheet-quadrant key has the one-digit quadrant (two digits counted none).
            Dim Rows = CType(Page.GridGroupingControl.DataSource, DataTable).Rows.Cast(Of DataRow)
            ' The result table holds label/value rows. The row labelled "belegte Quadranten" must
            ' read "1", the one observation.
            Assert.Equal("1", Rows.First(Function(r) r("Spalte_1").Equals("belegte Quadranten"))("Spalte_2"))
        Finally
            Closer.Dispose()
            Main?.Close() : Main?.Dispose()
        End Try
    End Sub

    ' Job: Kartenexport, "Kartenvorlage erstellen" from a georeferenced picture: the template holds its picture
    ' as the base map, which the export finds and loads.
    <Fact>
    Public Sub CreateTemplate_KeepsItsBackgroundPicture()
        Dim App As New clsApplication
        ' A unique base name without extension; ".png" and ".pgw" are appended to it below.
        Dim Img = IO.Path.Combine(IO.Path.GetTempPath, "maps_karte_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Dim Xml As String = Nothing
        Try
            Using b As New Bitmap(200, 100)
                b.Save(Img & ".png", Drawing.Imaging.ImageFormat.Png)
            End Using
            ' The world file's lines give the x pixel size (0.01), two rotation terms (0), the y
            ' pixel size (-0.01) and the upper-left pixel's x and y (10, 51). The 200×100 picture
            ' therefore spans about 10–12 E and 50–51 N.
            IO.File.WriteAllText(Img & ".pgw", "0.01" & vbLf & "0" & vbLf & "0" & vbLf & "-0.01" & vbLf & "10" & vbLf & "51" & vbLf)
            Using F As New frmCreateTemplate(App)
                F.Show()
                CType(F.Controls.Find("txtBezeichnung", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "Vorlage " & IO.Path.GetFileName(Img)
                CType(F.Controls.Find("txtImageFile", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = Img & ".png"
                ' The OK handler is private, so it is invoked by reflection, as a click on OK
                ' would run it.
                GetType(frmCreateTemplate).GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F, Nothing)
                Assert.Equal(DialogResult.OK, F.DialogResult)
                ' The template path is read before the form is disposed and kept for the cleanup
                ' in Finally.
                Xml = F.XML_TemplateFile
            End Using
            Dim Template As New clsExportMapProperties(App)
            Template.LoadFromXML(Xml)
            Assert.NotEqual("", Template.Grundkarte_Path)
            Dim Picture As New NORNERIO.Standard.GIS.clsGeoRefImage(Template.Grundkarte_Path)
            ' A width of 200 shows that the loaded base map is the picture saved above.
            Assert.Equal(200, Picture.Image.Width)
            Picture.Dispose()
        Finally
            ' Deletes the picture, its world file and any other file with the same base name.
            For Each f In IO.Directory.GetFiles(IO.Path.GetTempPath, IO.Path.GetFileName(Img) & ".*") : IO.File.Delete(f) : Next
            ' Removes the whole folder holding the template XML, but only if one was produced.
            If Xml IsNot Nothing Then IO.Directory.Delete(IO.Path.GetDirectoryName(Xml), True)
        End Try
    End Sub

    ' Job: "Kartencache bearbeiten", export of the local tile cache whose folder setting has no closing
    ' separator (as the folder choice writes it): the tiles of the area end up in the export file.
    <Fact>
    Public Sub GMapEditor_Export_CacheFolderAsWritten_WritesTheTiles()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "maps_karte_" & Guid.NewGuid().ToString("N"))
        Dim OutFile As String = IO.Path.Combine(Dir, "out.sdf")
        ' The first valid provider; its DbId is written to the cache's Type column and picked as
        ' the export layer.
        Dim Provider = NORNERIO.Standard.GIS.clsGMapMaps.ValidMapProvidersSorted().Values.First()
        Dim App As New clsApplication
        Dim Name = "maps_karte_" & Guid.NewGuid.ToString("N").Substring(0, 8), ErrorMsg As String = ""
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' A database name cannot be bound as a parameter, so it is concatenated. It consists
            ' only of the prefix and hex digits.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Execute(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' Brings the new database's schema up to date. ErrorMsg becomes the assertion message.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Try
            ' The cache folder setting is Dir itself, with no closing separator, because
            ' Path.Combine adds none. The cache file sits below it in TileDBv5\en\Data.gmdb.
            IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "TileDBv5", "en"))
            App.Parameter.WebTileFileCache.ParameterValue = Dir
            Using Cache As New Data.SQLite.SQLiteConnection("Data Source=" & IO.Path.Combine(Dir, "TileDBv5", "en", "Data.gmdb"))
                Cache.Open()
                Using cmd = Cache.CreateCommand()
                    ' The single tile has X 4, Y 3 and zoom 3, with the provider's DbId as its
                    ' type. TilesData holds the bytes 01 02 03 under the same id 1.
                    cmd.CommandText = "CREATE TABLE Tiles (id INTEGER PRIMARY KEY, X INTEGER, Y INTEGER, Zoom INTEGER, Type INTEGER, CacheTime DATETIME);" &
                                      "CREATE TABLE TilesData (id INTEGER PRIMARY KEY, Tile BLOB);" &
                                      "INSERT INTO Tiles VALUES (1, 4, 3, 3, " & Provider.DbId & ", '2024-06-01 10:00:00'); INSERT INTO TilesData VALUES (1, x'010203')"
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
                f.Application = App
                f.Show()
                ' Pending messages are processed so the shown form settles before its fields are
                ' filled in.
                Application.DoEvents()
                AddHandler t.Tick, Sub()
                                       For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                           m.Close()
                                       Next
                                   End Sub
                t.Start()
                ' Longitude 0..80 (x), latitude 0..60 (y) at zoom 3: tiles X 4..5, Y 2..4.
                Dim Values = {"txtExportFile", OutFile, "txtExportData_xMin", "0", "txtExportData_xMax", "80", "txtExportData_yMin", "0", "txtExportData_yMax", "60",
                              "cboExportData_Layer", Provider.DbId.ToString, "cboExportData_ZoomStep_Min", "3", "cboExportData_ZoomStep_Max", "3"}
                ' Values holds pairs of a control name and its value. CObj makes Value late-bound,
                ' so each kind of control can be set, and Single fails on a missing or repeated
                ' name.
                For i As Integer = 0 To Values.Length - 1 Step 2
                    CObj(f.Controls.Find(Values(i), True).Single()).Value = Values(i + 1)
                Next
                ' PerformClick raises the export click on this thread, and any message box it
                ' shows is closed by the timer.
                CType(f.Controls.Find("cmdExportData", True).Single(), Button).PerformClick()
                t.Stop()
            End Using
            Dim Exported As DataSet
            With App.NetObjects.Access
                ' The export file is a SQL Server Compact database, opened through the
                ' application's own access helper.
                Dim Conn As Data.SqlServerCe.SqlCeConnection = .ConnectDatabase(OutFile, "", True, False)
                Conn.Open()
                Exported = .GetDataSet(Conn, "SELECT Type,Zoom,X,Y,Tile FROM Tiles", 0, False, Nothing)
                Conn.Close()
            End With
            ' Exactly one row must come back as Type, Zoom, X and Y (DbId, 3, 4, 3) followed by
            ' the tile as "AQID", which is the Base64 text of the bytes 01 02 03.
            Assert.Equal(Provider.DbId & "|3|4|3|AQID", String.Join("|", Assert.Single(Exported.Tables(0).Rows.Cast(Of DataRow)).ItemArray))
        Finally
            ' Pooled SQLite connections can keep Data.gmdb open, so the pools are cleared before
            ' the folder is deleted.
            Data.SQLite.SQLiteConnection.ClearAllPools()
            If IO.Directory.Exists(Dir) Then IO.Directory.Delete(Dir, True)
        End Try
    End Sub

End Class
