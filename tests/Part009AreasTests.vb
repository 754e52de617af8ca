' Tests for the places and areas controls, each run against its own PostgreSQL database copied
' from the project template. NewSession returns a connected clsApplication and hands back the raw
' connection string, so a test can insert rows into tblGeometrie or tblRegionen with Npgsql before
' it builds a control. Each control is placed in a shown Form and given the application before it
' is refreshed. The test then reads the grid records back through Names, or reads the stored
' values back from the database. Private handlers are reached by reflection, and the modal rename
' dialog is driven by a timer that polls for it.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009 places and areas controls (Orte und Gebiete) on a small PostgreSQL project database.</summary>
Public Class Part009AreasTests

    ''' <summary>
    ''' Creates a database with a random name from TestDb.ProjectTemplate and returns through Cs the
    ''' connection string for it. It then connects a new clsApplication and lets UpdateDataBase
    ''' bring the schema up to date. The assertion shows ErrorMsg when the update fails.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        ' Eight hex characters of a new GUID keep the databases of repeated or parallel runs
        ' apart; the "N" format has no dashes, so the name needs no quoting.
        Dim Name = "mbcs_p009a_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' The name is joined into the text because CREATE DATABASE takes no parameters; the
            ' command runs on the connection from TestDb.ConnectionString, not on the new
            ' database.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Only Database is replaced, so host and credentials are taken from
        ' TestDb.ConnectionString.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS keeps this from failing when the template already holds the table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The "Provider=NPGSQL;" prefix goes in front of the plain Npgsql string that the
        ' application's connect method receives.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ''' <summary>
    ''' Inserts one top-level, non-group, not-deleted place per name, each with a new GUID; equal
    ''' names therefore give separate rows.
    ''' </summary>
    Private Shared Sub AddPlaces(Cs As String, ParamArray Names As String())
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each n In Names
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @n, 0, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("o", Guid.NewGuid) : cmd.Parameters.AddWithValue("n", n)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Finds the first control named GridGroupingControl anywhere below L and returns the
    ''' Ortsbezeichnung of each record in Table.Records. Sorting makes the comparison independent of
    ''' grid order. When no such control exists, indexing (0) throws.
    ''' </summary>
    Private Shared Function Names(L As Control) As String()
        Return CType(L.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx).Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Ortsbezeichnung"))).OrderBy(Function(x) x).ToArray
    End Function

    ' Job: the places list (Gebiete_List) of the Orte page lists the places of the project database.
    <Fact>
    Public Sub GebieteList_ListsPlacesOfDatabase()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        AddPlaces(Cs, "Teich", "Wiese")
        ' The form must be shown before RefreshList so that the control has a window and has been
        ' laid out when it loads.
        Using F As New Form, L As New Gebiete_List With {.Dock = DockStyle.Fill}
            F.Controls.Add(L)
            L.Application = App
            F.Show()
            L.RefreshList()
            ' Only the two inserted names are compared, because the template database can hold
            ' places of its own.
            Assert.Equal({"Teich", "Wiese"}, Names(L).Where(Function(n) n = "Teich" OrElse n = "Wiese").ToArray)
            ' NumRows must agree with the number of records the grid actually holds.
            Assert.Equal(Names(L).Length, L.NumRows)
        End Using
    End Sub

    ' Job: a SQL filter applied in the list's filter bar narrows the list to the matching places.
    <Fact>
    Public Sub GebieteList_FilterBarSql_NarrowsList()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        AddPlaces(Cs, "Teich", "Wiese")
        Using F As New Form, L As New Gebiete_List With {.Dock = DockStyle.Fill}
            F.Controls.Add(L)
            L.Application = App
            F.Show()
            L.RefreshList()
            ' The private filter-bar handler is called with a SQL condition string, as the filter
            ' bar would pass it.
            GetType(Gebiete_List).GetMethod("ApplyFilter_FilterBar", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(L, {"Ortsbezeichnung = 'Teich'"})
            ' No Where narrows this result, so the filter must also drop any places from the
            ' template.
            Assert.Equal({"Teich"}, Names(L))
        End Using
    End Sub

    ' Job: refreshing the places list keeps the place the user had selected instead of jumping to the first one.
    <Fact>
    Public Sub GebieteList_Refresh_KeepsSelectedPlace()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        AddPlaces(Cs, "Teich", "Wiese")
        Using F As New Form, L As New Gebiete_List With {.Dock = DockStyle.Fill}
            F.Controls.Add(L)
            L.Application = App
            F.Show()
            L.RefreshList()
            ' At least two rows are needed so that the last row differs from the first; this lets
            ' the check tell a kept selection from a reset to row 0.
            Assert.True(L.NumRows > 1)
            L.SelectRow(L.NumRows - 1)
            Dim Chosen = L.GUID_Ort_Selected
            Assert.NotEqual("", Chosen)
            L.RefreshList()
            Assert.Equal(Chosen, L.GUID_Ort_Selected)
        End Using
    End Sub

    ' Job: the place tree (Gebiete_Tree) of the Orte page lists the places below the folder "Orte und Gebiete".
    <Fact>
    Public Sub GebieteTree_ListsPlacesOfRootFolder()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        ' Root is the key of the root tree node, in braces and upper case; Folder becomes a group
        ' below it, and Teich is placed inside Folder.
        Dim Root = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", Folder = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Each row is {GUID_Ort, GUID_Parent, name, Flag_Group}: Gebiet is a group below the
            ' root, and Teich is a plain place below Gebiet.
            For Each r In {({Folder, New Guid(Root), "Gebiet", 1}), ({Guid.NewGuid, Folder, "Teich", 0})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @p, @n, 0, 0, @g, 1)", c)
                    cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("p", r(1)) : cmd.Parameters.AddWithValue("n", r(2)) : cmd.Parameters.AddWithValue("g", r(3))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, T As New Gebiete_Tree With {.Dock = DockStyle.Fill}
            F.Controls.Add(T)
            F.Show()
            T.Application = App
            T.TreeView_Init()
            ' The list shows the root's direct children only, so Gebiet appears and Teich, which
            ' is one level deeper, does not.
            Assert.Contains("Gebiet", Names(T))
            Assert.DoesNotContain("Teich", Names(T))
            ' The GPX export (100012) of the fixed root folder "Orte und Gebiete" exports nothing.
            Dim Exported As Boolean
            AddHandler T.ExportGPXFile, Sub(g) Exported = True
            Dim Tree = CType(T.Controls.Find("trvGebiete", True)(0), TreeView)
            ' Find with searchAllChildren False searches only the top-level nodes, where the root
            ' node is.
            Tree.SelectedNode = Tree.Nodes.Find(Root, False)(0)
            ' A menu item that belongs to no menu carries only the command number in Tag and is
            ' passed as sender to the private click handler.
            GetType(Gebiete_Tree).GetMethod("Menu_Clicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(T, {New ToolStripMenuItem With {.Tag = 100012}, EventArgs.Empty})
            Assert.False(Exported)
        End Using
    End Sub

    ''' <summary>
    ''' Yields every descendant of c depth-first, each parent before its children; c itself is not
    ''' yielded.
    ''' </summary>
    Private Shared Iterator Function Inner(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each kk In Inner(k) : Yield kk : Next
        Next
    End Function

    ' Job: a place of the tree's list is renamed through the one-value input dialog (menu "Umbenennen",
    ' 200002): the user clicks into the field, types, clicks OK, and the new name is stored.
    <Fact>
    Public Sub GebieteTree_RenamePlace_TypedNameIsStored()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Folder = Guid.NewGuid
        Dim Hit As Boolean
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Gebiet is a group with ID_Ort 1 directly below the root folder; its GUID is kept to
            ' read the name back later.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, '0D2CA10C-6EA3-4AE6-8206-83D153A03D1C', 'Gebiet', 0, 0, 1, 1)", c)
                cmd.Parameters.AddWithValue("o", Folder)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The rename dialog is modal, so the Invoke call below does not return until it closes.
        ' The WinForms timer ticks on the UI thread inside that modal loop, which gives the test
        ' its only way to act on the dialog.
        Using F As New Form, T As New Gebiete_Tree With {.Dock = DockStyle.Fill}, Answer As New Timer With {.Interval = 200}
            F.Controls.Add(T)
            F.Show()
            T.Application = App
            T.TreeView_Init()
            Dim Grid = CType(T.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            ' The Gebiet record is selected so that the rename command has a place to act on.
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Where(Function(r) CStr(r.Item("Ortsbezeichnung")) = "Gebiet").ToArray)
            AddHandler Answer.Tick, Sub()
                                        ' Each tick looks for a visible frmInput; while none is
                                        ' open, the handler returns and the timer keeps polling.
                                        Dim Dlg = Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.frmInput).FirstOrDefault(Function(x) x.Visible)
                                        If Dlg Is Nothing Then Return
                                        ' The timer is stopped first so that later ticks cannot
                                        ' run this handler again while DoEvents pumps messages
                                        ' below.
                                        Answer.Stop()
                                        ' The text box is searched below txtValueText, because
                                        ' Inner yields only descendants of the control it is
                                        ' given.
                                        Dim Box = Inner(Dlg.Controls.Find("txtValueText", True)(0)).OfType(Of TextBox).First()
                                        AddHandler Box.MouseDown, Sub() Hit = True
                                        ' A real mouse click gives the box focus; the MouseDown
                                        ' handler records that the click reached it.
                                        StandInClickTests.MouseClick(Box)
                                        ' xdotool sends real keystrokes to the focused window: End
                                        ' puts the caret after "Gebiet" and " Nord" is typed,
                                        ' which gives "Gebiet Nord". This needs an X display.
                                        Using x = Process.Start(New ProcessStartInfo("xdotool", "key End type ' Nord'") With {.UseShellExecute = False})
                                            x.WaitForExit()
                                        End Using
                                        ' About 400 ms of message pumping lets the typed keys
                                        ' reach the box before OK is clicked.
                                        For i = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                                        ' Clicking OK closes the dialog, so the reflective Invoke
                                        ' returns and the Using block ends.
                                        StandInClickTests.MouseClick(Dlg.Controls.Find("cmdOK", True)(0))
                                    End Sub
            Answer.Start()
            GetType(Gebiete_Tree).GetMethod("Menu_Clicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(T, {New ToolStripMenuItem With {.Tag = 200002}, EventArgs.Empty})
        End Using
        Assert.True(Hit) ' the click reached the field
        ' The name is read straight from tblGeometrie, so the check does not depend on anything
        ' the application holds in memory.
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort = @o", c)
            c.Open()
            cmd.Parameters.AddWithValue("o", Folder)
            Assert.Equal("Gebiet Nord", CStr(cmd.ExecuteScalar))
        End Using
    End Sub

    ' Job: a folder renamed in the place tree shows its path from the root folder "Orte und Gebiete" in the
    ' breadcrumb above the list.
    <Fact>
    Public Sub GebieteTree_RenameFolderInTree_BreadcrumbShowsPathFromRoot()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Folder = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Each row is {GUID_Ort, GUID_Parent, name, Flag_Group, ID_Ort}; both rows are visible
            ' and not deleted.
            For Each r In {({Folder, New Guid("0D2CA10C-6EA3-4AE6-8206-83D153A03D1C"), "Gebiet", 1, 1}), ({Guid.NewGuid, Folder, "Teich", 0, 2})}
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, Flag_Visible, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @i, @p, @n, 0, 1, 0, @g, 1)", c)
                    cmd.Parameters.AddWithValue("o", r(0)) : cmd.Parameters.AddWithValue("p", r(1)) : cmd.Parameters.AddWithValue("n", r(2)) : cmd.Parameters.AddWithValue("g", r(3)) : cmd.Parameters.AddWithValue("i", r(4))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, T As New Gebiete_Tree With {.Dock = DockStyle.Fill}
            F.Controls.Add(T)
            F.Show()
            T.Application = App
            T.TreeView_Init()
            Dim Tree = CType(T.Controls.Find("trvGebiete", True)(0), TreeView)
            Dim Root = Tree.Nodes.Find("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", False)(0)
            Root.Expand()
            ' Node keys use the upper-case braced GUID form, while Guid.ToString gives lower case,
            ' hence ToUpper; the lookup covers only the root's direct children.
            Dim Node = Root.Nodes.Find("{" & Folder.ToString.ToUpper & "}", False)(0)
            Tree.SelectedNode = Node
            ' Calls the label-edit handler directly with the new text, as the tree does when the
            ' user ends an in-place edit.
            GetType(Gebiete_Tree).GetMethod("trvGebiete_AfterLabelEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(T, {Tree, New NodeLabelEditEventArgs(Node, "Gebiet Nord")})
            Dim Nav = CType(T.Controls.Find("NavigationView", True)(0), Syncfusion.Windows.Forms.Tools.NavigationView)
            ' The breadcrumb must list the root text first, then the new folder name, in that
            ' order.
            Assert.Equal({"Orte und Gebiete", "Gebiet Nord"}, Nav.SelectedPath().Select(Function(b) b.Text).ToArray)
        End Using
    End Sub

    ' Job: text typed into the box under the place list ("In Liste suchen") narrows the list, which keeps its columns.
    <Fact>
    Public Sub GebieteTree_SearchInList_NarrowsList()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Root = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each n In {"Teich", "Wiese"}
                ' Both places are non-group rows placed directly below the root, so both appear in
                ' the list before the search.
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, GUID_Parent, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, @p, @n, 0, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("o", Guid.NewGuid) : cmd.Parameters.AddWithValue("p", New Guid(Root)) : cmd.Parameters.AddWithValue("n", n)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using F As New Form, T As New Gebiete_Tree With {.Dock = DockStyle.Fill}
            F.Controls.Add(T)
            F.Show()
            T.Application = App
            T.TreeView_Init()
            Dim Bar = CType(T.Controls.Find("SimpleFilterBar", True)(0), NORNERIO.Standard.Controls.SimpleFilterBar)
            ' Sets the search text and then applies it, as typing into the box and confirming
            ' would.
            Bar.FilterText = "Teich"
            Bar.ApplyFilterText()
            Assert.Equal({"Teich"}, Names(T))
            Dim Grid = CType(T.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            ' After filtering, the GUID_Ort key column must remain hidden in the grid.
            Assert.False(Grid.TableDescriptor.VisibleColumns.Contains("GUID_Ort"))
        End Using
    End Sub

    ' Job: the module Regionen (spatial units) opens from the main window and its tree lists the units below "Räumliche Einheiten".
    <Fact>
    Public Sub MainWindow_ModuleRegionen_ListsSpatialUnits()
        ' StartMain has already created the database and connected the main program.
        Dim Main = StartMain()
        Try
            Main.Show()
            Dim App = Main.Application
            ' The row is inserted through the application's own OLE DB connection and transaction,
            ' so the program reads it without needing a separate commit.
            App.NetObjects.Access.Execute(App.Database.OLEDBConnection, "INSERT INTO tblRegionen (GUID_Region, GUID_Parent, Region, Flag_Group, Flag_Valid, Flag_Deleted, Flag_Visible, ID_Regiontyp, ID_Owner) VALUES ('" & Guid.NewGuid.ToString & "', 'E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685', 'Landkreis Test', 0, 1, 0, 1, 5, 0)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction)
            Main.ShowModule(ShortcutBar.eModule.Regionen)
            Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.ctlRegionen)(Main.Page)
            Dim Grid = CType(Main.Page.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Assert.Contains("Landkreis Test", Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Region"))))
        Finally
            ' Close and Dispose are in Finally so that the main window goes away even when an
            ' assertion fails.
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a spatial unit edited in its dialog (frmEditRegion, opened by the Regionen page) is stored and read back.
    <Fact>
    Public Sub EditRegion_RenamedUnit_IsStored()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Region = Guid.NewGuid
        ' ID_Region 1 and the name "Landkreis Alt" give the dialog an existing unit to load by its
        ' GUID string.
        App.NetObjects.Access.Execute(App.Database.OLEDBConnection, "INSERT INTO tblRegionen (GUID_Region, ID_Region, GUID_Parent, Region, Flag_Group, Flag_Valid, Flag_Deleted, Flag_Visible, ID_Regiontyp, ID_Owner) VALUES ('" & Region.ToString & "', 1, 'E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685', 'Landkreis Alt', 0, 1, 0, 1, 5, 0)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction)
        Using F As New NORNERIO.MultiBaseCS.Forms.frmEditRegion(App, Region.ToString)
            F.Show()
            CType(F.Controls.Find("txtRegion", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "Landkreis Neu"
            ' The OK handler takes no arguments, so Invoke passes Nothing.
            GetType(NORNERIO.MultiBaseCS.Forms.frmEditRegion).GetMethod("FormFooter_OKButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
        End Using
        ' A new clsRegion loads the unit again from the database, so the check sees the stored
        ' name.
        Assert.Equal("Landkreis Neu", New clsRegion(App, Region.ToString).Region)
    End Sub

    ' Job: "save and new" in the spatial unit dialog with the type box left empty stores the unit and goes on to a new one.
    <Fact>
    Public Sub EditRegion_SaveAndNewWithoutType_StoresUnit()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Region = Guid.NewGuid
        App.NetObjects.Access.Execute(App.Database.OLEDBConnection, "INSERT INTO tblRegionen (GUID_Region, ID_Region, GUID_Parent, Region, Flag_Group, Flag_Valid, Flag_Deleted, Flag_Visible, ID_Regiontyp, ID_Owner) VALUES ('" & Region.ToString & "', 1, 'E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685', 'Landkreis Alt', 0, 1, 0, 1, 5, 0)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction)
        Using F As New NORNERIO.MultiBaseCS.Forms.frmEditRegion(App, Region.ToString)
            F.Show()
            CType(F.Controls.Find("txtRegion", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "Landkreis Neu"
            ' An empty Value leaves the type box blank, which is the case this test covers.
            CType(F.Controls.Find("txtRegionstyp", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = ""
            ' The apply button of the footer is the "save and new" action named above.
            GetType(NORNERIO.MultiBaseCS.Forms.frmEditRegion).GetMethod("FormFooter_ApplyButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
        End Using
        Assert.Equal("Landkreis Neu", New clsRegion(App, Region.ToString).Region)
    End Sub

    ' Job (place data view "Ortsdaten"): a place with a line but no stored point (0/0) lists the line's start and end
    ' point under "Geometrie" (building the view stopped with an error: the coordinate system was set only for a point).
    <Fact>
    Public Sub GebieteDetails_LinePlaceWithoutPoint_ListsStartAndEndUnderGeometrie()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        ' Because the view uses EPSG 4326, the coordinates listed match the WGS84 input.
        App.Optionen.ViewSettings.EPSG = 4326   ' WGS84, so the points need no projection
        ' A new clsOrt built with an empty GUID, not yet stored.
        Dim O As New clsOrt(App, "", False)
        ' A two-point line from (10 50) to (10.01 50.01) in EPSG 4326.
        O.SetNewGeometry(New NetTopologySuite.IO.WKTReader().Read("LINESTRING (10 50, 10.01 50.01)"), 4326, False)
        ' xWGS84 of 0 shows that no point coordinate was set from the line.
        Assert.Equal(0.0, O.xWGS84)
        Using D As New Gebiete_Details
            D.LoadOrt(O)
            GetType(Gebiete_Details).GetMethod("AddStandardDataToGrid", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(D, Nothing)
            ' Only rows named "Punkt (…" are counted; four are expected for the line's start and
            ' end, all in the "C:  Geometrie" category.
            Dim Rows = CType(D.Controls.Find("PropertyGridEx", True)(0), NORNERIO.Standard.PropertyGridEx.PropertyGridEx).Items.Cast(Of NORNERIO.Standard.PropertyGridEx.CustomProperty).
                           Where(Function(p) p.Name.StartsWith("Punkt (")).ToList
            Assert.Equal(4, Rows.Count)
            Assert.All(Rows, Sub(p) Assert.Equal("C:  Geometrie", p.Category))
        End Using
    End Sub

    ''' <summary>Starts the main program on a new PostgreSQL database the way Part003Tests does (admin ini, no dialogs).</summary>
    Private Shared Function StartMain() As NORNERIO.MultiBaseCS.Forms.frmMain
        ' Only the connection string is used; the returned application is dropped, and the main
        ' program connects on its own through the ini file.
        Dim Cs As String = Nothing
        NewSession(Cs)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_p009a_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        ' The ini in the temporary application folder supplies the connection string under
        ' [Default].
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        ' Writing below LocalMachine needs administrator rights; CreateSubKey opens the key or
        ' creates it.
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' The previous values are kept, with Nothing standing for an absent value, so that
            ' Finally can restore them.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                ' The Return sits inside Try, so Finally restores the flags and deletes the folder
                ' once StartSession has returned.
                Return NORNERIO.MultiBaseCS.Forms.clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' Values that did not exist before are removed again; DeleteValue with False
                    ' does not throw when the value is already gone.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

End Class
