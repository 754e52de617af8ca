' Drives the real main window against a throwaway PostgreSQL database to check what the
' observation list's grid menu and selection do. StartMain copies the project template into a
' fresh database, points the program at it through an ini file and two registry switches, and
' starts a session. OpenListe then inserts three rows, opens the Liste page, clears its filter and
' selects two grid records, keeping their GUIDs in Selected. Each test clicks an entry found by
' MenuEntry and answers any modal window from a WinForms timer, whose ticks still run inside a
' modal loop while PerformClick blocks. It then checks the stored columns through Values, which
' orders selected rows first, and calls CountDone after each reload before touching the list
' again.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>The Liste page's context menu (009 Beobachtungen_List) runs the action its caption names.</summary>
Public Class ListeContextMenuTests

    ''' <summary>Starts the main program on a new database (as Part003ListeTests does); Cs is that database.</summary>
    Private Shared Function StartMain(ByRef Cs As String) As frmMain
        ' The eight lowercase hex characters keep each run's database and temp folder apart, and
        ' because the name is concatenated into SQL unquoted it must stay letters, digits and
        ' underscores.
        Dim Name = "mbcs_listmenu_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' CREATE DATABASE takes no parameters, so the name is concatenated. It runs on the
            ' base connection because the new database does not exist yet, and TEMPLATE copies the
            ' project schema into it.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Only Database is swapped, so host, user and password carry over from the base connection
        ' string.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS makes this a no-op when the template already holds the table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The ini sits in the folder later set as AppPath, and its connection entry is the new
        ' database's string prefixed with a provider part.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' Previous values are kept, Nothing where a value was absent, so Finally can put the
            ' key back exactly as it was.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                ' Both switches are set only around StartSession and restored whether it returns
                ' or throws.
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A value that was absent is deleted, with False meaning no error if it is
                    ' already gone; any other value is written back.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                ' The folder and its ini go as soon as StartSession ends, but the created database
                ' is not dropped here.
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>Main window on a database with three bird observations, module Liste shown, the first two selected.</summary>
    Private Shared Function OpenListe(ByRef Main As frmMain, ByRef Cs As String, ByRef Selected As List(Of String)) As Beobachtungen_List
        Main = StartMain(Cs)
        Main.Show()
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For i = 1 To 3
                ' Each row gets a fresh GUID and the same two fixed ids, so the three rows differ
                ' only by GUID.
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Kategorie, ID_Art) VALUES (@g, 4, 1)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' The rows are inserted before the module opens, so the page's first load already sees all
        ' three.
        Main.ShowModule(ShortcutBar.eModule.Liste)
        Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
        Part003ListeTests.CountDone(Page)   ' the Liste loads and counts when opened
        ' The call gets an empty text and NoMessage so that no dialog can block. Its result is
        ' asserted, because the counts below assume all rows are listed.
        Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
        ' FindAll yields depth-first, so this is the first grouping grid in the page's control
        ' tree.
        Dim Grid = FindAll(Page).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
        ' Which two records come first depends on the grid's order, so tests later find rows by
        ' the GUIDs in Selected, never by position.
        Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Take(2))
        Selected = Page.SelectedListItems_List
        Assert.Equal(2, Selected.Count)
        Dim Held = Page.SelectedListItems   ' a later list read leaves a held one intact
        ' Three filtered items confirm that the cleared filter lists every inserted row.
        Assert.Equal(3, Page.FilterdListItems.Count) : Assert.Equal(2, Held.Count)
        ' Find searches recursively, and indexing element 0 throws when no control has that name.
        Dim L = CType(Page.Controls.Find("Beobachtungen_List", True)(0), Beobachtungen_List)
        CountDone(L)
        Return L
    End Function

    ''' <summary>Waits for the hit count the list counts in the background after loading (same connection).</summary>
    Private Shared Sub CountDone(L As Beobachtungen_List)
        ' After 30 seconds the loop simply ends, and the caller's next assertions will show the
        ' missing count.
        Dim Until = Now.AddSeconds(30)
        Do While L.TrefferText = "" AndAlso Now < Until
            ' DoEvents pumps messages so that the background count can post its result to the UI
            ' thread, while Sleep keeps the loop from spinning.
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>The entry with the given eMenu name (in a submenu) of the context menu of the list's grid.</summary>
    Private Shared Function MenuEntry(L As Beobachtungen_List, Name As String) As ToolStripMenuItem
        Dim Menu = FindAll(L).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First.ContextMenuStrip
        Dim Top = Menu.Items.OfType(Of ToolStripMenuItem)
        ' Only top-level items and one level of submenus are searched, matched by Name, and First
        ' throws when no entry matches.
        Return Top.Concat(Top.SelectMany(Function(x) x.DropDownItems.OfType(Of ToolStripMenuItem))).First(Function(x) x.Name = Name)
    End Function

    ''' <summary>The value of Column for each of the three observations: selected ones first.</summary>
    Private Shared Function Values(Cs As String, Column As String, Selected As List(Of String)) As List(Of String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Column is concatenated, so callers pass a literal column name. The query reads every
            ' row of tblDaten, which here are the three inserted ones.
            Using cmd As New NpgsqlCommand("SELECT GUID_Daten, " & Column & " FROM tblDaten", c), r = cmd.ExecuteReader
                Dim Rows As New List(Of (Sel As Boolean, V As String))
                While r.Read
                    ' Selected GUIDs are compared as Guid values, not text, and a NULL column
                    ' becomes "".
                    Rows.Add((Selected.Any(Function(s) New Guid(s) = r.GetGuid(0)), If(r.IsDBNull(1), "", r.GetValue(1).ToString)))
                End While
                ' OrderBy is stable: with flags 1, 0, 1 read and the 0 row unselected, the result
                ' is {"1","1","0"} wherever that row lies.
                Return Rows.OrderBy(Function(x) If(x.Sel, 0, 1)).Select(Function(x) x.V).ToList
            End Using
        End Using
    End Function

    ' A switch entry: "Exportmarkierung einschalten" marks the two selected observations for export, the
    ' third stays unmarked; "ausschalten" takes the mark off again.
    <Fact>
    Public Sub ExportmarkierungOnOff_MarksTheSelectedObservations()
        ' Main stays Nothing when startup throws, which is why Finally uses ?. on it.
        Dim Main As frmMain = Nothing
        Try
            Dim Cs As String = Nothing, Selected As List(Of String) = Nothing
            Dim L = OpenListe(Main, Cs, Selected)
            MenuEntry(L, "cCMenu_List_EditExportOn").PerformClick()
            Assert.Equal({"1", "1", "0"}, Values(Cs, "Flag_Export", Selected))
            ' The list was reloaded (and counted): the same two are selected again.
            CountDone(L)
            ' The reload drops the grid's selection, so the same two records are found again by
            ' GUID.
            Dim Grid = FindAll(L).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Where(Function(r) Selected.Any(Function(s) New Guid(s) = New Guid(r.GetValue("GUID_Daten").ToString))).ToArray)
            MenuEntry(L, "cCMenu_List_EditExportOff").PerformClick()
            Assert.Equal({"0", "0", "0"}, Values(Cs, "Flag_Export", Selected))
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: "Filtermarkierung einschalten" on the two selected observations, then the tab's special filter
    ' "Filtermarkierung" lists exactly those two (on PostgreSQL it reads the session's filter table); "ausschalten" on
    ' one of them leaves the other.
    <Fact>
    Public Sub FiltermarkierungOnOff_SpecialFilterListsTheMarkedObservations()
        Dim Main As frmMain = Nothing
        ' Seen stays empty unless a modal window opens. If one does, its title and control texts
        ' become the failure message at the later assertion.
        Dim Seen As New List(Of String)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    ' ToList takes a snapshot because closing a form changes
                                    ' OpenForms during the loop.
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                        Seen.Add(f.Text & ": " & String.Join(" ", FindAll(f).Select(Function(x) x.Text).Where(Function(t) t <> ""))) : f.Close()
                                    Next
                                End Sub
        Try
            Dim Cs As String = Nothing, Selected As List(Of String) = Nothing
            Dim L = OpenListe(Main, Cs, Selected)
            Dim Grid = FindAll(L).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            ' Sorted GUIDs let the listed rows be compared as a set, whatever the grid's order.
            Dim Listed = Function() Grid.Table.FilteredRecords.Select(Function(r) New Guid(r.GetValue("GUID_Daten").ToString)).OrderBy(Function(g) g).ToArray
            ' The timer starts before the click, so any dialog the menu raises is recorded and
            ' closed instead of blocking.
            Closer.Start()
            MenuEntry(L, "cCMenu_List_EditFilterOn").PerformClick()
            ' The reloaded list counts on the session's connection; the filter command waits for it as a user would.
            CountDone(L)
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Liste_Filter_Filtermarkierung))
            Assert.True(Seen.Count = 0, String.Join(" | ", Seen))
            Assert.Equal(Selected.Select(Function(s) New Guid(s)).OrderBy(Function(g) g).ToArray, Listed())
            CountDone(L)
            Grid.Table.SelectedRecords.Clear()
            ' After the special filter only the two marked rows are listed, and just the first of
            ' them is selected for switching off.
            Grid.Table.SelectedRecords.Add(Grid.Table.FilteredRecords.First(Function(r) New Guid(r.GetValue("GUID_Daten").ToString) = New Guid(Selected(0))))
            MenuEntry(L, "cCMenu_List_EditFilterOff").PerformClick()
            CountDone(L)
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Liste_Filter_Filtermarkierung))
            Assert.Equal({New Guid(Selected(1))}, Listed())
        Finally
            Closer.Dispose()
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' A wizard entry: "Bemerkung bearbeiten" opens the bulk-edit wizard preset to Bemerkung (field locked);
    ' the text given there is stored on the two selected observations only.
    <Fact>
    Public Sub BemerkungBearbeiten_OpensWizardOnBemerkung_StoresTheText()
        Dim Main As frmMain = Nothing
        Dim Preset As String = Nothing, Locked As Boolean, Done As Boolean
        Dim Ticker As New Timer With {.Interval = 200}, Closer As New Timer With {.Interval = 200}
        AddHandler Ticker.Tick, Sub()
                                    Dim Wiz = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiBeobachtungenEdit).FirstOrDefault(Function(f) f.Visible)
                                    ' Done makes the wizard be handled once, since ticks keep
                                    ' coming, including inside the nested loop that cmdStart may
                                    ' open.
                                    If Wiz Is Nothing OrElse Done Then Return
                                    Done = True
                                    Dim Field = Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "cboField")
                                    ' Preset is the field's value as text, later compared with the
                                    ' enum member's integer written as text.
                                    Preset = CStr(Field.Value) : Locked = Field.IsReadOnly
                                    ' SelectedEntrys limits the edit to the grid's selected rows,
                                    ' which is why the third row keeps an empty Bemerkung.
                                    Wiz.DataSourceModus = clsEnums.eDataSourceMode.SelectedEntrys
                                    Find(Of NORNERIO.Standard.Controls.DevEx.WizardEx)(Wiz, "WizardControl").Weiter()
                                    Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "txtEingabeBemerkung_Wert").Value = "zwei Vögel am Teich"
                                    ' Closer starts just before cmdStart so the result message
                                    ' gets closed, and its filter spares the wizard itself.
                                    Closer.Start()
                                    Find(Of Button)(Wiz, "cmdStart").PerformClick()
                                    ' Closing the wizard ends its modal loop, letting the blocked
                                    ' menu PerformClick return.
                                    Wiz.Close()
                                End Sub
        ' The wizard's result message.
        AddHandler Closer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not TypeOf x Is NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiBeobachtungenEdit).ToList
                                        f.Close()
                                    Next
                                End Sub
        Try
            Dim Cs As String = Nothing, Selected As List(Of String) = Nothing
            Dim L = OpenListe(Main, Cs, Selected)
            Ticker.Start()
            MenuEntry(L, "cCMenu_List_EditBemerkung").PerformClick()
            Ticker.Stop()
            Closer.Stop()
            Assert.True(Done)
            Assert.Equal(CStr(CInt(clsEnums.eEditDataField.Bemerkung)), Preset)
            Assert.True(Locked)
            Assert.Equal({"zwei Vögel am Teich", "zwei Vögel am Teich", ""}, Values(Cs, "Bemerkung", Selected))
        Finally
            Ticker.Dispose()
            Closer.Dispose()
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' A right click on one of two selected observations keeps both selected, so the menu acts on both.
    <Fact>
    Public Sub RightClickOnSelectedRow_KeepsTheMultiSelection()
        Dim Main As frmMain = Nothing
        Try
            Dim Cs As String = Nothing, Selected As List(Of String) = Nothing
            Dim L = OpenListe(Main, Cs, Selected)
            Dim Grid = FindAll(L).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            ' CObj defers the cast to run time instead of checking it against TableControl's
            ' declared type.
            Dim Dgv = CType(CObj(Grid.TableControl), DataGridView)
            Dim Row = Dgv.SelectedRows.Cast(Of DataGridViewRow).Max(Function(r) r.Index)
            Dim Cell = Dgv.GetCellDisplayRectangle(Dgv.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index, Row, False)
            ' OnMouseDown is protected, so reflection delivers a right-button press at the cell
            ' without real mouse input. The 5-pixel offset lands inside the cell.
            Dim OnMouseDown = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            OnMouseDown.Invoke(Dgv, {New MouseEventArgs(MouseButtons.Right, 1, Cell.X + 5, Cell.Y + 5, 0)})
            Dim Page = CType(Main.Page, ctlListe)
            ' Both lists are sorted first, so only membership counts.
            Assert.Equal(Selected.OrderBy(Function(x) x), Page.SelectedListItems_List.OrderBy(Function(x) x))
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: a click on a cell of the third observation, then Ctrl+click on a cell of the first selects both,
    ' as on the row headers, so the list's commands take both.
    <Fact>
    Public Sub CtrlClickOnCells_SelectsBothRows()
        Dim Main As frmMain = Nothing
        Try
            Dim Cs As String = Nothing, Selected As List(Of String) = Nothing
            Dim L = OpenListe(Main, Cs, Selected)
            Dim Dgv = CType(CObj(FindAll(L).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First.TableControl), DataGridView)
            Dim Col = Dgv.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index
            ' Row index 2 is the third displayed row, and the second click passes "Control_L" for
            ' the Ctrl+click.
            Part003MasterDataTests.ClickAt(Dgv, Dgv.GetCellDisplayRectangle(Col, 2, False))
            Part003MasterDataTests.ClickAt(Dgv, Dgv.GetCellDisplayRectangle(Col, 0, False), "Control_L")
            ' Rows 0 and 2 must be selected and row 1 not, which rules out a range selection.
            Assert.Equal({0, 2}, Dgv.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i))
            Assert.Equal(2, CType(Main.Page, ctlListe).SelectedListItems_List.Count)
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: "Literatureinträge anzeigen" (Beobachtung, Art) opens the literature list with the literature linked
    ' to the selected observation or to its species (its designer's resources were missing).
    <Theory>
    <InlineData("cCMenu_List_EditLiteraturMappingBeobachtung")>
    <InlineData("cCMenu_List_EditLiteraturMappingArt")>
    Public Sub LiteratureintraegeAnzeigen_ListsTheLinkedLiterature(Entry As String)
        Dim Main As frmMain = Nothing
        Dim Listed As New List(Of String)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                        ' Titles are read from every grouping grid in the window
                                        ' before it is closed.
                                        Listed.AddRange(FindAll(f).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).SelectMany(Function(g) g.Table.FilteredRecords.Select(Function(r) CStr(r.GetValue("Titel")))))
                                        f.Close()
                                    Next
                                End Sub
        Try
            Dim Cs As String = Nothing, Selected As List(Of String) = Nothing
            Dim L = OpenListe(Main, Cs, Selected)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' One literature record is linked twice, by the selected observation's GUID and by
                ' species id 1, which every seeded row carries. So each theory case expects that
                ' single title exactly once.
                Using cmd As New NpgsqlCommand("INSERT INTO tblLiteratur (GUID_Literatur, ID_Literatur, Titel) VALUES (@l, 1, 'Brutvögel am Teich');" &
                                               "INSERT INTO tblLiteraturMapping (ID_Mapping, GUID_Literatur, GUID_Daten) VALUES (1, @l, @g);" &
                                               "INSERT INTO tblLiteraturMapping (ID_Mapping, GUID_Literatur, ID_Art) VALUES (2, @l, 1)", c)
                    cmd.Parameters.AddWithValue("l", Guid.NewGuid) : cmd.Parameters.AddWithValue("g", New Guid(Selected(0)))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Dim Grid = FindAll(L).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            ' Only the first selected row stays selected, so the entry acts on one observation.
            Grid.Table.SelectedRecords.Clear()
            Grid.Table.SelectedRecords.Add(Grid.Table.FilteredRecords.First(Function(r) New Guid(r.GetValue("GUID_Daten").ToString) = New Guid(Selected(0))))
            Closer.Start()
            MenuEntry(L, Entry).PerformClick()
            Assert.Equal({"Brutvögel am Teich"}, Listed)
        Finally
            Closer.Dispose()
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        ' Indexing 0 throws when no control has the name, and CType throws when it has another
        ' type.
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>
    ''' A lazy depth-first walk that yields each control before its children, with recursion
    ''' reaching every nesting level.
    ''' </summary>
    Private Shared Iterator Function FindAll(C As Control) As IEnumerable(Of Control)
        For Each Child As Control In C.Controls
            Yield Child
            For Each Sub1 In FindAll(Child) : Yield Sub1 : Next
        Next
    End Function

End Class
