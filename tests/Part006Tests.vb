' Tests of the tile editor window that drive it as a user would: each test gives the form an
' application object, shows it, fills named controls by late binding through CObj(...).Value and
' presses buttons with PerformClick. A WinForms timer ticking every 200 ms runs only around each
' click and closes any open form whose type is nested in MessageBox, so a modal box raised during
' the click does not hold the test; some tests count the boxes it closed. Tile files are SQL
' Server Compact databases with a Tiles table built through App.NetObjects.Access. The cache tests
' also create a PostgreSQL project database from the template and point the tile cache at a new
' temp folder before the editor opens.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>Part 006: the map windows (NORNERIO.MultiBaseCS.MapControl), here the tile editor frmGMapEditor.</summary>
Public Class Part006Tests

    ''' <summary>
    ''' Looks the control up by name through all nested containers; Single throws when the name is
    ''' missing or occurs twice, so a renamed or duplicated control fails the test at once.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(f As Form, Name As String) As T
        Return CType(f.Controls.Find(Name, True).Single(), T)
    End Function

    ' Rule: an export without an output file writes nothing, tells the user (one message) and gives the buttons back.
    <Fact>
    Public Sub Export_WithoutOutputFile_TellsTheUserAndFreesTheButtons()
        ' Captured by the Tick lambda below and raised there, so after the click it holds the
        ' number of message boxes the export showed.
        Dim Messages As Integer = 0
        ' Both the form and the timer sit in one Using, so the timer is disposed even when an
        ' assertion fails inside.
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
            ' The application object is assigned before Show, the order every test in this class
            ' keeps.
            f.Application = New clsApplication
            f.Show()
            ' Lets the messages queued by Show run before any control is touched.
            Application.DoEvents()
            ' The control's type is not known here, so Value is set by late binding; the empty
            ' string leaves the export without an output file.
            CObj(Find(Of Control)(f, "txtExportFile")).Value = ""
            ' Closes every message-box form open at each tick and counts it.
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       Messages += 1
                                       m.Close()
                                   Next
                               End Sub
            ' The timer runs only while the click is handled; Forms timers tick during a modal
            ' box's message loop, which is what lets the handler close it.
            t.Start()
            Find(Of Button)(f, "cmdExportData").PerformClick()
            t.Stop()
            ' Exactly one box: a second one would mean the export went on past the missing file.
            Assert.Equal(1, Messages)
            ' The export button is visible, the import button enabled and the cancel button hidden
            ' again, the state of an idle editor.
            Assert.True(Find(Of Button)(f, "cmdExportData").Visible)
            Assert.True(Find(Of Button)(f, "cmdImportData").Enabled)
            Assert.False(Find(Of Button)(f, "cmdExportData_Cancel").Visible)
        End Using
    End Sub

    ' Job: a tile file (.sdf, written as the export writes it) is read back by the import: counted, then read row by row.
    <Fact>
    Public Sub Import_TileFile_ReadsEveryTileOfTheFile()
        ' A new GUID in the name keeps parallel or repeated runs from sharing a file.
        Dim SdfFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "p006_" & Guid.NewGuid().ToString("N") & ".sdf")
        Dim App As New clsApplication
        With App.NetObjects.Access
            ' CreateDatabase reports success with True; the assert stops the test before a missing
            ' file could mislead the later checks.
            Assert.True(.CreateDatabase(SdfFile, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact))
            Dim Conn As Data.SqlServerCe.SqlCeConnection = .ConnectDatabase(SdfFile, "", True, False)
            .Execute(Conn, "CREATE TABLE Tiles(ID int,Type int,Zoom int,X int,Y int,Tile ntext,InsertDate datetime)", 0, Nothing)
            ' Two rows that differ only in ID and Y: Type 5, zoom 3, X 4, Y 1 and Y 2, so the
            ' import has two distinct tiles to count.
            For i As Integer = 1 To 2
                .Execute(Conn, "INSERT INTO Tiles (ID,Type,Zoom,X,Y,Tile,InsertDate) VALUES (" & i & ",5,3,4," & i & ",'AQID','6/1/2024 10:00:00')", 0, Nothing)
            Next
            Conn.Close()
        End With
        Dim Messages As Integer = 0
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
            f.Application = App
            f.Show()
            Application.DoEvents()
            CObj(Find(Of Control)(f, "txtImportFile")).Value = SdfFile
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       Messages += 1
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            Find(Of Button)(f, "cmdImportData").PerformClick()
            t.Stop()
            ' The whole import ends in a single message box.
            Assert.Equal(1, Messages)
            ' pgrStatus is not public, so it is read by reflection as a non-public instance
            ' property.
            Dim Progress As ToolStripProgressBar = f.GetType().GetProperty("pgrStatus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
            ' Maximum 2 comes from the count of the two rows; Value 2 shows both rows were read
            ' one by one.
            Assert.Equal(2, Progress.Maximum)
            Assert.Equal(2, Progress.Value)
        End Using
    End Sub

    ' Job: a tile file is imported into the tile cache of a new setup and exported again to a new file; the exported file holds the same tiles.
    <Fact>
    Public Sub ImportThenExport_TileFile_RoundTripsTheTiles()
        ' The folder path ends in a separator, so the file names below are appended by plain
        ' concatenation.
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "p006rt_" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim InFile As String = Dir & "in.sdf", OutFile As String = Dir & "out.sdf"
        ' The first valid map provider; its DbId is written as the Type of every tile here and
        ' chosen as the export layer.
        Dim Provider = NORNERIO.Standard.GIS.clsGMapMaps.ValidMapProvidersSorted().Values.First()
        Dim App As New clsApplication
        Dim Name = "mbcs_p006rt_" & Guid.NewGuid.ToString("N").Substring(0, 8), ErrorMsg As String = ""
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' The project database is a copy of the template database, named with a new GUID
            ' fragment.
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            ' Creates the table named in the statement in case the template lacks it.
            Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Connects through the application with the NPGSQL provider prefix in front of the Npgsql
        ' connection string.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' The update must succeed; on failure the assert shows its error message.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        ' A new, empty cache folder (the options' cache page resets the cache when it is changed); the tile cache there, as
        ' the ribbon's "Kartencache bearbeiten" asks for it before it opens the editor.
        IO.Directory.CreateDirectory(Dir)
        App.Parameter.WebTileFileCache.ParameterValue = Dir
        App.Map.GMap_Cache_Reset()
        ' A non-null cache shows the reset opened a tile cache in the new folder.
        Assert.NotNull(App.Map.GMap_Cache)
        With App.NetObjects.Access
            Assert.True(.CreateDatabase(InFile, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact))
            Dim Conn As Data.SqlServerCe.SqlCeConnection = .ConnectDatabase(InFile, "", True, False)
            .Execute(Conn, "CREATE TABLE Tiles(ID int,Type int,Zoom int,X int,Y int,Tile ntext,InsertDate datetime)", 0, Nothing)
            ' Two zoom-3 tiles of the provider: X 4, Y 3 and X 5, Y 2, both inside the export area
            ' set below.
            .Execute(Conn, "INSERT INTO Tiles (ID,Type,Zoom,X,Y,Tile,InsertDate) VALUES (1," & Provider.DbId & ",3,4,3,'AQID','6/1/2024 10:00:00')", 0, Nothing)
            .Execute(Conn, "INSERT INTO Tiles (ID,Type,Zoom,X,Y,Tile,InsertDate) VALUES (2," & Provider.DbId & ",3,5,2,'BAUG','6/1/2024 11:00:00')", 0, Nothing)
            Conn.Close()
        End With
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
            f.Application = App
            f.Show()
            Application.DoEvents()
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       m.Close()
                                   Next
                               End Sub
            ' The timer starts before the import, so boxes from both import and export get closed;
            ' they are not counted here.
            t.Start()
            CObj(Find(Of Control)(f, "txtImportFile")).Value = InFile
            Find(Of Button)(f, "cmdImportData").PerformClick()
            ' Export area: longitude 0..80 (x), latitude 0..60 (y) at zoom 3 covers tiles X 4..5, Y 2..4.
            Dim Values = {"txtExportFile", OutFile, "txtExportData_xMin", "0", "txtExportData_xMax", "80", "txtExportData_yMin", "0", "txtExportData_yMax", "60",
                          "cboExportData_Layer", Provider.DbId.ToString, "cboExportData_ZoomStep_Min", "3", "cboExportData_ZoomStep_Max", "3"}
            ' Values holds name and value pairs, so i steps by 2: at i = 0 txtExportFile gets
            ' OutFile, at i = 2 txtExportData_xMin gets "0", and so on.
            For i As Integer = 0 To Values.Length - 1 Step 2
                CObj(Find(Of Control)(f, Values(i))).Value = Values(i + 1)
            Next
            ' The output file is read only after the form is gone, so the test relies on the
            ' export being done when PerformClick returns.
            Find(Of Button)(f, "cmdExportData").PerformClick()
            t.Stop()
        End Using
        Dim Exported As DataSet
        With App.NetObjects.Access
            Dim Conn As Data.SqlServerCe.SqlCeConnection = .ConnectDatabase(OutFile, "", True, False)
            Conn.Open()
            ' Ordering by X gives a fixed row order: the X 4 tile first, then X 5.
            Exported = .GetDataSet(Conn, "SELECT Type,Zoom,X,Y,Tile FROM Tiles ORDER BY X", 0, False, Nothing)
            Conn.Close()
        End With
        ' Each row joins Type, Zoom, X, Y and Tile with "|", so the export must keep both
        ' coordinates and the tile data of each tile unchanged.
        Assert.Equal({Provider.DbId & "|3|4|3|AQID", Provider.DbId & "|3|5|2|BAUG"},
                     Exported.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
    End Sub

    ' Rule: loading only new tiles while no tile cache is open ends the job at once and gives the buttons back.
    <Fact>
    Public Sub LoadData_NewTilesWithoutTileCache_GivesTheButtonsBack()
        ' Same provider choice as in the round trip; its DbId is the layer picked for loading.
        Dim Provider = NORNERIO.Standard.GIS.clsGMapMaps.ValidMapProvidersSorted().Values.First()
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
            ' A new application object with no cache folder set and no cache reset, so no tile
            ' cache is open.
            f.Application = New clsApplication
            f.Show()
            Application.DoEvents()
            ' Name and value pairs for the load area, layer and zoom step, set two at a time
            ' below.
            Dim Values = {"txtLoadData_xMin", "0", "txtLoadData_xMax", "80", "txtLoadData_yMin", "0", "txtLoadData_yMax", "60",
                          "cboLoadData_Layer", Provider.DbId.ToString, "cboLoadData_ZoomStep", "3"}
            For i As Integer = 0 To Values.Length - 1 Step 2
                CObj(Find(Of Control)(f, Values(i))).Value = Values(i + 1)
            Next
            ' Picks the mode that loads only tiles not yet in the cache, the case that needs an
            ' open tile cache.
            Find(Of RadioButton)(f, "optLoadTiles_New").Checked = True
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            Find(Of Button)(f, "cmdLoadData").PerformClick()
            t.Stop()
            ' After the click the load button is back, import is enabled and the cancel button
            ' hidden.
            Assert.True(Find(Of Button)(f, "cmdLoadData").Visible)
            Assert.True(Find(Of Button)(f, "cmdImportData").Enabled)
            Assert.False(Find(Of Button)(f, "cmdLoadData_Cancel").Visible)
        End Using
    End Sub

    ' Job: a tile file whose tile lies in column 0 and row 0 (zoom 1, the north-west quarter) is imported into the tile cache.
    <Fact>
    Public Sub Import_TileInColumnAndRowZero_IsStoredInTheTileCache()
        ' A separate temp folder for this test's tile cache and input file.
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "p006z_" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim InFile As String = Dir & "in.sdf"
        Dim Provider = NORNERIO.Standard.GIS.clsGMapMaps.ValidMapProvidersSorted().Values.First()
        Dim App As New clsApplication
        Dim Name = "mbcs_p006z_" & Guid.NewGuid.ToString("N").Substring(0, 8), ErrorMsg As String = ""
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        ' The cache folder must exist before it is set and the cache reset.
        IO.Directory.CreateDirectory(Dir)
        App.Parameter.WebTileFileCache.ParameterValue = Dir
        App.Map.GMap_Cache_Reset()
        Assert.NotNull(App.Map.GMap_Cache)
        With App.NetObjects.Access
            Assert.True(.CreateDatabase(InFile, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact))
            Dim Conn As Data.SqlServerCe.SqlCeConnection = .ConnectDatabase(InFile, "", True, False)
            .Execute(Conn, "CREATE TABLE Tiles(ID int,Type int,Zoom int,X int,Y int,Tile ntext,InsertDate datetime)", 0, Nothing)
            ' One tile at zoom 1, column 0 and row 0.
            .Execute(Conn, "INSERT INTO Tiles (ID,Type,Zoom,X,Y,Tile,InsertDate) VALUES (1," & Provider.DbId & ",1,0,0,'AQID','6/1/2024 10:00:00')", 0, Nothing)
            Conn.Close()
        End With
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
            f.Application = App
            f.Show()
            Application.DoEvents()
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            CObj(Find(Of Control)(f, "txtImportFile")).Value = InFile
            Find(Of Button)(f, "cmdImportData").PerformClick()
            ' The timer stops once the import click has returned.
            t.Stop()
        End Using
        With App.NetObjects.Access
            ' Opens the cache database file inside the cache folder directly, with the same access
            ' object that built the tile file.
            Dim Cache = .ConnectDatabase(IO.Path.Combine(Dir, "TileDBv5", "en", "Data.gmdb"), "", True, False)
            Cache.Open()
            ' Exactly one stored tile with the provider's Type at zoom 1, X 0, Y 0 shows the zero
            ' column and row were stored.
            Assert.Equal(1, CInt(.ExecuteScalar(Cache, "SELECT COUNT(*) FROM Tiles WHERE Type=" & Provider.DbId & " AND Zoom=1 AND X=0 AND Y=0", 0, Nothing)))
            Cache.Close()
        End With
    End Sub

End Class
