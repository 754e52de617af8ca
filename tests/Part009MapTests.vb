Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 009: the map window that "show in map" opens through clsMap.</summary>
Public Class Part009MapTests

    ''' <summary>A new project database with one place, "Celler Teich" at 10.08 / 52.62 (WGS84).</summary>
    Private Shared Function NewSession(GUID_Ort As Guid) As clsApplication
        Dim Name = "mbcs_p009m_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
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
        Map.Application.Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WebTileServer
        Try
            Assert.True(Map.AddGeometrie(GUID_Ort.ToString("B"), Color.Red, Color.Red, 1, 30, True))
            Assert.True(Map.Show())
            Dim Form = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.UserControls.frmMapGMap).Single()
            Application.DoEvents()
            Dim GMap = CType(Form.Controls.Find("GMapControl", True).First(), GMap.NET.WindowsForms.GMapControl)
            Dim Markers = GMap.Overlays.SelectMany(Function(o) o.Markers).ToList()
            Assert.Contains(Markers, Function(m) Math.Abs(m.Position.Lng - 10.08) < 0.000001 AndAlso Math.Abs(m.Position.Lat - 52.62) < 0.000001)
        Finally
            Map.Dispose()
        End Try
    End Sub

    ''' <summary>The main program on a new database (admin INI beside it, no splash or connection dialog) with one place (its GUID in the item list "p009").</summary>
    Private Shared Function StartMain(GUID_Ort As Guid, ByRef Folder As String) As NORNERIO.MultiBaseCS.Forms.frmMain
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = "mbcs_p009k_" & Guid.NewGuid.ToString("N").Substring(0, 8)}
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Cs.Database & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Using c As New NpgsqlConnection(Cs.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Folder = IO.Path.Combine(IO.Path.GetTempPath, Cs.Database)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs.ConnectionString & vbCrLf & "[Admin]" & vbCrLf & "NoSplashScreen=1" & vbCrLf & "NoDataBaseConnectionDialog=1" & vbCrLf)
        Dim Start As New clsApplication
        Start.Version.AppPath = Folder
        Dim Main = NORNERIO.MultiBaseCS.Forms.clsStart.StartSession(Start)
        Main.Show()
        Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, xWGS84, yWGS84, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Celler Teich', 10.08, 52.62, 0, 0, 0, 1)", CType(Main.Application.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("o", GUID_Ort)
            cmd.ExecuteNonQuery()
        End Using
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
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.UserControls.GMapMap)(Main.Page)
            Assert.True(Page.Visible)
            Assert.True(Page.Add_Orte("p009", "Teiche"))
            Assert.True(Page.RefreshMap(True, False, False))
            Dim Layers = Page.MapLayers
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
            Assert.Equal(1, Enumerable.Range(0, Layers.Count).Select(Function(i) Layers(i)).Count(Function(l) Page.NumLayerFeatures(l.Key) = 1))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
