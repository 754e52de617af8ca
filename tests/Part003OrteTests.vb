' Tests the Orte und Gebiete module page and the dialogs it starts, each on its own PostgreSQL
' database made by StartMain. StartMain copies the template like the navigation tests do. It also
' connects a separate application object to the copy and runs its schema update before the session
' starts, then returns the main window and hands back the connection string. Tests put places into
' tblGeometrie by SQL or through clsOrt.Store, drive the page, the identical-place search or the
' geo-file dialog, and check grid rows or stored coordinates. Modal dialogs are answered by
' timers, and registry settings changed along the way are restored in Finally.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003 module page Orte und Gebiete (ctlOrteUndGebiete) in the main window, on a small PostgreSQL project database.</summary>
Public Class Part003OrteTests

    Private Shared Function StartMain(ByRef Cs As String) As NORNERIO.MultiBaseCS.Forms.frmMain
        ' Lower-case hex keeps the spliced database name a valid unquoted identifier and distinct
        ' per call.
        Dim Name = "mbcs_p003g_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim ErrorMsg As String = ""
        Dim Db As New clsApplication
        ' A separate application object connects to the new copy before any session exists.
        Db.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' The schema update must succeed before the session opens; its message becomes the
        ' assert's text.
        Assert.True(Db.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' The switches' earlier values, or Nothing for missing ones, are kept in flag order
            ' for restoring.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                Return NORNERIO.MultiBaseCS.Forms.clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' Missing switches are deleted again and present ones rewritten, whether or
                    ' not StartSession threw.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                ' StartSession has returned by now, so the settings file is no longer needed.
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: the module Orte opens from the main window and its list shows the places of the project database,
    ' with the quadrant of the map sheet written out.
    <Fact>
    Public Sub MainWindow_ModuleOrte_ListsPlaces()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Try
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The place is inserted directly with quadrant code 2 in MTBQ; the list is
                ' expected to show it as the text "NO".
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, MTBQ) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1, 2)", c)
                    cmd.Parameters.AddWithValue("o", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.Orte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.ctlOrteUndGebiete)(Main.Page)
            ' Forces the list display and reloads it, so the grid holds the row inserted before
            ' the page opened.
            Page.DisplayType = clsEnums.eOrteDisplayType.List
            Page.RefreshList()
            Dim List = Page.Controls.Find("Gebiete_List", True)(0)
            Dim Grid = CType(List.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            ' Single fails if the place is missing or listed twice.
            Dim Teich = Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Single(Function(x) CStr(x.Item("Ortsbezeichnung")) = "Teich am Wald")
            Assert.Equal("NO", CStr(Teich.Item("Quadrant")))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the search for spatially identical places (frmSearchIdenticalOrte, started by the Orte page) finds the place with the same polygon and not the other.
    <Fact>
    Public Sub SearchIdenticalOrte_FindsPlaceWithSamePolygon()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Try
            Dim App = Main.Application
            Dim Wkt As New NetTopologySuite.IO.WKTReader
            ' Store creates a new place (empty GUID), gives it the polygon in EPSG 4326, stores it
            ' and returns the GUID it was given.
            Dim Store = Function(Name As String, Poly As String)
                            Dim O As New clsOrt(App, "", False)
                            O.Ortsbezeichnung = Name
                            O.SetNewGeometry(Wkt.Read(Poly), 4326)
                            Assert.True(O.Store())
                            Return O.GUID_Ort
                        End Function
            ' A closed ring of 0.01 degrees a side; WKT needs the first point repeated at the end.
            Dim Square = "POLYGON((10 50, 10.01 50, 10.01 50.01, 10 50.01, 10 50))"
            Dim A = Store("Teich A", Square)
            ' Teich B has exactly A's polygon; Wiese lies one degree away and must not match.
            Store("Teich B", Square)
            Store("Wiese", "POLYGON((11 51, 11.01 51, 11.01 51.01, 11 51.01, 11 51))")
            Using F As New NORNERIO.MultiBaseCS.Forms.frmSearchIdenticalOrte(App)
                ' Only A is searched, so A is the source and never listed as its own match.
                F.GUIDs_Ort = New List(Of String) From {A}
                Assert.True(F.SearchOrte(clsEnums.eSearchSpatialOrte.Identical))
                Dim Grid = CType(F.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
                ' The identical-place column holds the names of the matches, and only Teich B may
                ' appear.
                Assert.Equal({"Teich B"}, Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Ortsbezeichnung_Identical"))).ToArray)
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: two identical places both searched give the pairs A-B and B-A; "Löschen" on every row deletes one place and
    ' replaces it by the other, it does not delete the other too (the second row used to delete the place kept by the first).
    <Fact>
    Public Sub SearchIdenticalOrte_DeleteBothDirections_KeepsOnePlace()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Try
            Dim App = Main.Application
            App.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4   ' a guest may delete no place
            Dim Wkt As New NetTopologySuite.IO.WKTReader
            Dim Store = Function(Name As String, Poly As String)
                            Dim O As New clsOrt(App, "", False)
                            O.Ortsbezeichnung = Name
                            O.SetNewGeometry(Wkt.Read(Poly), 4326)
                            Assert.True(O.Store())
                            Return O.GUID_Ort
                        End Function
            Dim Square = "POLYGON((10 50, 10.01 50, 10.01 50.01, 10 50.01, 10 50))"
            Dim A = Store("Teich A", Square)
            Dim B = Store("Teich B", Square)
            Using F As New NORNERIO.MultiBaseCS.Forms.frmSearchIdenticalOrte(App)
                ' With both A and B searched, each is the other's match, giving the rows A-B and
                ' B-A and hence the count 2.
                F.GUIDs_Ort = New List(Of String) From {A, B}
                Assert.True(F.SearchOrte(clsEnums.eSearchSpatialOrte.Identical))
                Dim Grid = CType(F.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
                Dim Rows = Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).ToList
                Assert.Equal(2, Rows.Count)
                For Each r In Rows : r.SetValue("UseItem", "Löschen") : Next   ' as the menu's action "Löschen" on all rows
                ' The timer closes the message boxes the OK handler shows, found as forms whose
                ' type is nested in MessageBox.
                Using t As New Timer With {.Interval = 200}
                    AddHandler t.Tick, Sub()
                                           For Each m In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                               m.Close()
                                           Next
                                       End Sub
                    t.Start()
                    ' The private OK handler is invoked directly and applies each row's chosen
                    ' action.
                    GetType(NORNERIO.MultiBaseCS.Forms.frmSearchIdenticalOrte).GetMethod("FormFooterStyle_OKButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing)
                End Using
            End Using
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Counts A and B where they are not marked deleted; exactly one must remain, and
                ' PostgreSQL's COUNT returns bigint, hence 1L.
                Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Ort IN (@a, @b) AND Flag_Deleted=0", c)
                    cmd.Parameters.AddWithValue("a", Guid.Parse(A)) : cmd.Parameters.AddWithValue("b", Guid.Parse(B))
                    Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Orte, a place's menu, Geometrie, "Geometrie zuordnen (Geo-Datei)" with a polygon shapefile
    ' (Name, Nr): Attributfeld lists the file's columns and Attributwert the chosen column's values; the place gets the
    ' polygon of the value picked there (both were plain text boxes that opened no list); before that, the same with a
    ' GeoPackage, whose layer is picked from its list too.
    <Fact>
    Public Sub PlaceMenu_GeometryFromShapefile_FieldAndValuePickedFromLists()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Dim Place = Guid.NewGuid
        ' One temporary folder holds the shapefile and the GeoPackage and is deleted in Finally.
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "p080_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim File = IO.Path.Combine(Dir, "flaechen.shp")
        Dim Shape As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon)
        Shape.DataTable.Columns.Add("Name", GetType(String))
        Shape.DataTable.Columns.Add("Nr", GetType(Integer))
        Dim Wkt As New NetTopologySuite.IO.WKTReader
        ' Flaeche A spans 13.30–13.31 by 52.50–52.51, centre (13.305, 52.505); Flaeche B spans
        ' 13.40–13.42 by 52.52–52.53, centre (13.41, 52.525); these centres are the values
        ' asserted below.
        For Each Item In {("Flaeche A", 1, "POLYGON((13.30 52.50, 13.31 52.50, 13.31 52.51, 13.30 52.51, 13.30 52.50))"), ("Flaeche B", 2, "POLYGON((13.40 52.52, 13.42 52.52, 13.42 52.53, 13.40 52.53, 13.40 52.52))")}
            Dim F = Shape.AddFeature(Wkt.Read(Item.Item3))
            F.DataRow("Name") = Item.Item1 : F.DataRow("Nr") = Item.Item2
        Next
        Shape.SaveAs(File, True)
        Dim Package As New NORNERIO.Standard.GIS.clsGeoPackage(IO.Path.Combine(Dir, "flaechen.gpkg"))   ' the same polygons as the layer "Flaechen" of a GeoPackage
        Assert.True(Package.AddFeatureSet(Shape, 4326, "Flaechen"))
        Package.Dispose()
        ' The dialog keeps the last file and its map switch; they are put back afterwards.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle, Section = "UserControls.frmSearchShapeItem"
        ' Saved maps every key stored in the dialog's section to its current value, read with an
        ' empty default.
        Dim Saved = Registry.Get34uFormSettingKeys(Title, Section).ToDictionary(Function(k) k, Function(k) Registry.Get34uFormSetting(Title, Section, k, ""))
        ' Page and OldType are declared before Try so Finally can restore the display type only
        ' when the page was reached.
        Dim Lists As New List(Of String), Page As NORNERIO.MultiBaseCS.Forms.ctlOrteUndGebiete = Nothing, OldType As clsEnums.eOrteDisplayType
        Dim Answer As New Timer With {.Interval = 200}
        ' Each tick fills the open dialog once and stops the timer, so Answer.Start comes before
        ' each click. First run: Lists is empty, so the GeoPackage is used, and the layer, field
        ' and value lists are added, with Flaeche A picked at count 2. Second run: count 3, so the
        ' shapefile is used, with no layer list, and Flaeche B is picked at count 4.
        AddHandler Answer.Tick, Sub()
                                    Dim Dlg = System.Windows.Forms.Application.OpenForms.OfType(Of frmSearchShapeItem).FirstOrDefault(Function(x) x.Visible)
                                    If Dlg Is Nothing Then Return
                                    Answer.Stop()
                                    CType(Dlg.Controls.Find("txtShapeFile", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = If(Lists.Count = 0, IO.Path.ChangeExtension(File, "gpkg"), File)   ' as its file dialog hands it on
                                    If Lists.Count = 0 Then Lists.Add(Pick(Dlg, "txtLayerName", "Flaechen"))   ' a GeoPackage's layer first
                                    Lists.Add(Pick(Dlg, "txtShapeField", "Name"))
                                    Lists.Add(Pick(Dlg, "txtFieldValue", If(Lists.Count = 2, "Flaeche A", "Flaeche B")))
                                    ' The private OK handler accepts the dialog with the layer,
                                    ' field and value picked.
                                    GetType(frmSearchShapeItem).GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Dlg, Nothing)
                                End Sub
        Try
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The place is inserted with ID_Ort 1 and a fixed GUID_Parent; its GUID is Place,
                ' which is read back after each assignment.
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, '0D2CA10C-6EA3-4AE6-8206-83D153A03D1C', 'Teich am Wald', 0, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("o", Place) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Show()
            Main.Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4   ' a guest may edit no place
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_OrteGebiete)
            Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.ctlOrteUndGebiete)(Main.Page)
            OldType = Page.DisplayType   ' kept in the registry, put back afterwards
            ' The tree display is needed because the context menu is taken from the Gebiete_Tree
            ' control.
            Page.DisplayType = clsEnums.eOrteDisplayType.Tree
            Dim Tree = CType(Page.Controls.Find("Gebiete_Tree", True)(0), Gebiete_Tree)
            Dim Grid = CType(Tree.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            ' Only the row of the inserted place is left selected, as a user's click would leave
            ' it, before its menu command runs.
            Grid.Table.SelectedRecords.Clear()
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Where(Function(r) CStr(r.Item("Ortsbezeichnung")) = "Teich am Wald").ToArray)
            ' The context menu is reached through a non-public property by reflection.
            Dim Menu = CType(GetType(Gebiete_Tree).GetProperty("_ContextMenu_List", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Tree), ContextMenuStrip)
            Dim Geometrie = Menu.Items.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Geometrie")
            Answer.Start()
            ' The place is read right after PerformClick, so the click has to finish the dialog
            ' and the geometry assignment before it returns.
            Geometrie.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Geometrie zuordnen (Geo-Datei)").PerformClick()
            Dim Ort As New clsOrt(Main.Application, Place.ToString)
            ' Rounded to four places, these must equal the centre of Flaeche A.
            Assert.Equal({13.305, 52.505}, {Math.Round(Ort.xWGS84, 4), Math.Round(Ort.yWGS84, 4)})
            Main.Application.NetObjects.CoordSys.FromEPSG(25832)   ' as a UTM file read before leaves it; the shapefile has no .prj
            Answer.Start()
            Geometrie.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Geometrie zuordnen (Geo-Datei)").PerformClick()
            ' Every list begins with the "- keine Auswahl -" entry; the GeoPackage's field list
            ' also has fid, while the shapefile's has only Name and Nr.
            Assert.Equal({"- keine Auswahl -|Flaechen", "- keine Auswahl -|fid|Name|Nr", "- keine Auswahl -|Flaeche A|Flaeche B", "- keine Auswahl -|Name|Nr", "- keine Auswahl -|Flaeche A|Flaeche B"}, Lists)
            Ort = New clsOrt(Main.Application, Place.ToString)
            ' Flaeche B's centre must come out in WGS84 even though the coordinate system was
            ' switched to EPSG 25832 before this run.
            Assert.Equal({13.41, 52.525}, {Math.Round(Ort.xWGS84, 4), Math.Round(Ort.yWGS84, 4)})
        Finally
            Answer.Dispose()
            If Page IsNot Nothing Then Page.DisplayType = OldType
            ' Each key now in the section gets its earlier value back, or is deleted when it did
            ' not exist before the test.
            For Each Key In Registry.Get34uFormSettingKeys(Title, Section)
                If Saved.ContainsKey(Key) Then Registry.Save34uFormSetting(Title, Section, Key, Saved(Key)) Else Registry.Delete34uFormSetting(Title, Section, Key)
            Next
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    ''' <summary>Chooses the entry with this text in the list the field shows, as a click in its drop-down does; returns the list's entries.</summary>
    Private Shared Function Pick(f As Form, Field As String, Text As String) As String
        ' The field control must hold exactly one visible ComboBoxEdit, or Single fails.
        Dim Combo = f.Controls.Find(Field, True)(0).Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single(Function(c) c.Visible)
        Dim Items = Combo.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList()
        ' IndexOf gives -1 when the text is not in the list.
        Combo.SelectedIndex = Items.IndexOf(Text)
        ' The entries are joined with "|" so the test can compare each whole list as one string.
        Return String.Join("|", Items)
    End Function

End Class
