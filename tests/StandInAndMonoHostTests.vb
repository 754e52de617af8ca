' Turns failures seen by hand under Mono into xUnit tests: each test opens a page or form of the
' program, drives it as a user would, and asserts what becomes visible, stored or written. The
' shared helpers do the plumbing. AllControls walks a control tree, Execute runs parameterised
' SQL, NewSession copies the project template into a uniquely named database and updates it, and
' Answering answers modal dialogs from a timer while the job is blocked in them. Private members
' of forms, sites and settings are reached by reflection. Temporary files are deleted and the
' changed cloud settings restored after use.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>
''' Stand-ins and the Mono host seen failing by hand: the Syncfusion grid (columns shown
''' twice, the filter row), the message form's HTML text, EPSG 6933, the map server host after Response.End, the
''' progress log's icons, opening a file (xdg-open) and the cloud list.
''' </summary>
<Collection("StandInAndMonoHostTests")>
Public Class StandInAndMonoHostTests

    ''' <summary>
    ''' Depth-first and parent before its children, so Find-like searches with First or Single see
    ''' every nested control, including those inside grids and browsers.
    ''' </summary>
    Private Shared Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each kk In AllControls(k) : Yield kk : Next
        Next
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A session on a new database with its tables (no main window).</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        ' Eight hex characters of a new GUID give each test its own database, so runs do not share
        ' rows.
        Dim Name = "mbcs_monohost_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' The database name cannot be a parameter, so it is concatenated. The new database
            ' starts as a copy of the project template.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Only the database name changes, so the session uses the same server and credentials as
        ' TestDb.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Execute(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The provider prefix is put before the Npgsql connection string, and any failure text is
        ' written into ErrorMsg.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' Brings the copied database up to the program's current tables, and the assertion reports
        ' ErrorMsg if that fails.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ''' <summary>Answers each modal form shown while Job runs with Answer (which closes it or clicks its button).</summary>
    Private Shared Sub Answering(Answer As Action(Of Form), Job As Action)
        ' A Windows Forms timer ticks on the UI thread through the message loop. A modal dialog
        ' opened by Job pumps that loop, so the ticks still run while Job is blocked in
        ' ShowDialog.
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               ' Takes the most recently opened visible modal form, the one
                               ' currently blocking. Every 200 ms it is answered again until it
                               ' closes.
                               Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If f IsNot Nothing Then Answer(f)
                           End Sub
        Try
            T.Start()
            Job()
        Finally
            ' Disposing in Finally stops the timer, so dialogs opened by later tests are not
            ' answered here, even if Job throws.
            T.Dispose()
        End Try
    End Sub

    ' Job: Auswertung > Rasterliste, then "Auswertung speichern": the page shows the table's columns (each
    ' once, although the page adds those already shown again) and the grid's Excel export writes them.
    <Fact>
    Public Sub Auswertung_RangeListSaved_ColumnsShownOnce()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath, "monohost_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False
            Dim Id = Guid.NewGuid
            ' Placeholders are positional: @p0 gets the species GUID, @p1 the record GUID Id, and
            ' @p2 the date 1 May 2023. The record lies at 13.4 E, 52.52 N.
            Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @p0, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1);" &
                        "INSERT INTO tblDaten (GUID_Daten, ID_Art, ID_Kategorie, Datum, xWGS84, yWGS84) VALUES (@p1, 1001, 1, @p2, 13.4, 52.52)", Guid.NewGuid, Id, New Date(2023, 5, 1))
            ' Limits the analysis to the one record inserted above.
            Page.AddGUID(Id.ToString)
            Assert.True(Page.DoAnalysis(eAnalysisType.RangeListe, 0), Page.LastErrorMsg)
            Dim Shown = Page.GridGroupingControl.TableDescriptor.VisibleColumns.Cast(Of Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor).Select(Function(c) c.Name).ToList
            ' Equal counts mean no column name repeats. Art_Deutsch shown twice would give, for
            ' example, 5 distinct names against 6 shown.
            Assert.Equal(Shown.Distinct.Count, Shown.Count)
            Assert.Contains("Art_Deutsch", Shown)
            Assert.True(Page.GridGroupingControl.ExportToXLSX(FileName, "Auswertung"), Page.GridGroupingControl.LastErrorMessage)
            Assert.True(IO.File.Exists(FileName))
        Finally
            Main.Close()
            Main.Dispose()
            ' File.Delete raises no error when the export never created the file.
            IO.File.Delete(FileName)
        End Try
    End Sub

    ' Job: Liste > "Filterzeile" shows a filter row over the list's columns; a value chosen there narrows the
    ' list, "Filterzeile löschen" shows all again.
    <Fact>
    Public Sub Liste_Filterzeile_ValueChosenNarrowsList()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Try
            Main.Show()
            ' Two Teich rows and one Wald row, so the unfiltered list has 3 rows and the filter on
            ' Wald leaves 1.
            Execute(Cs, "INSERT INTO tblDaten (GUID_Daten, ID_Art, Bemerkung) VALUES (@p0, 1, 'Teich'), (@p1, 1, 'Teich'), (@p2, 2, 'Wald')", Guid.NewGuid, Guid.NewGuid, Guid.NewGuid)
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Page)   ' the Liste loads and counts when opened
            ' Clears any stored filter first, so the count of 3 depends only on the rows inserted
            ' here.
            Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
            Dim Grid = AllControls(Page).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First(Function(g) g.Visible)
            Dim Rows = Function() Grid.TableControl.Rows.Count
            Assert.Equal(3, Rows())
            ' Remembered so the filter bar can be switched back at the end, leaving the ribbon
            ' toggle as it was found.
            Dim WasOn = Grid.TopLevelGroupOptions.ShowFilterBar
            If Not WasOn Then Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_Filterzeile))
            ' Lets the grid build its filter bar's combo boxes before they are searched.
            Application.DoEvents()
            ' Picks the filter bar's box for the Bemerkung column by its Wald entry.
            Dim Box = AllControls(Grid).OfType(Of ComboBox).First(Function(b) b.Visible AndAlso b.Items.Contains("Wald"))
            Box.SelectedIndex = Box.Items.IndexOf("Wald")
            ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which
            ' WinForms fires only on a user choice. Raising it by reflection applies the filter as
            ' a user's choice would.
            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Box, {EventArgs.Empty})
            Assert.Equal(1, Rows())
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_Filterzeile_Loeschen))
            Assert.Equal(3, Rows())
            ' After clearing, the box must show the all-values entry again, not the stale Wald.
            Assert.Equal("(Alle)", Box.Text)
            If Not WasOn Then Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_Filterzeile)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the universal import's field mapping page with a column of the file left unassigned asks "Feldzuordnung
    ' prüfen"; the question's text (built as HTML) is shown, with the unassigned column.
    <Fact>
    Public Sub ImportFile_FeldzuordnungPruefen_ShowsItsText()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Table As New DataTable("Beobachtungen")
        ' Zusatzspalte matches no field of the import, so it stays unassigned and must be listed
        ' in the question.
        For Each Col In {"Art", "Datum", "Zusatzspalte"} : Table.Columns.Add(Col) : Next
        Table.Rows.Add("Turdus merula", "2024-05-01", "x")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "monohost_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, Datei))
        Dim Shown As String = Nothing
        Using Frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen(App)
            Frm.Show()
            ' Loads the file's tables through the wizard's private method instead of its file
            ' dialog.
            GetType(NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen).GetMethod("RefreshTables", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Frm, {Datei})
            Dim W = CType(Frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
            Answering(Sub(f)
                          ' Any other modal form is closed, so only the message form is read.
                          If TypeOf f IsNot NORNERIO.Standard.Components.Forms.DevEx.frmShowMsg Then f.Close() : Return
                          Dim Browser = f.Controls.Find("BrowserMsg", True)(0)
                          ' The HTML message is rendered into a RichTextBox inside BrowserMsg, and
                          ' its plain text is what a user reads.
                          Shown = AllControls(Browser).OfType(Of RichTextBox).Single.Text
                          ' Answering Cancel refuses the import, so the wizard stops at the
                          ' question and imports nothing.
                          f.DialogResult = DialogResult.Cancel
                          f.Close()
                      End Sub,
                      Sub()
                          ' Moves on page by page. Once the mapping page is reached, one more
                          ' Weiter raises the question and the loop ends. Six steps bound the walk
                          ' if the page is never reached.
                          For i = 1 To 6
                              If W.SelectedPage.Name = "Page_FieldMapping" Then W.Weiter() : Exit For
                              W.Weiter()
                          Next
                      End Sub)
        End Using
        IO.File.Delete(Datei)
        Assert.NotNull(Shown)
        Assert.Contains("Möchten Sie den Import mit dieser Feldzuordnung wirklich vornehmen?", Shown)
        Assert.Contains("Felder ohne Feldzuordnung:", Shown)
        Assert.Contains("Zusatzspalte", Shown)
    End Sub

    ' Job: WebTile-Karte > "Punkt in Koordinatensystemen" puts the point into every known system, EPSG 6933
    ' (cylindrical equal area, which ProjNET lacks) too.
    <Fact>
    Public Sub WebTileKarte_PointInCoordinateSystems_AllSystems()
        Dim Main = Part003NavigationTests.Start()
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Map = Assert.IsType(Of MapView)(Main.Page)
            Map.Add_PointForCoordSystems(13.4, 52.5)
            Dim Layers = Map.MapLayers
            ' Adds up the features of every layer, so the points may be spread over layers in any
            ' way.
            Dim Features = Enumerable.Range(0, Layers.Count).Sum(Function(i) Map.NumLayerFeatures(Layers(i).Key))
            ' The expected count is one fewer than the number of eKnownEPSGSystems members.
            Dim Systems = [Enum].GetValues(GetType(NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)).Length - 1
            Assert.Equal(Systems, Features)
            ' 6933 itself: the EASE-Grid 2.0 corner (180 E) and back
            Dim Cea = DotSpatial.Projections.ProjectionInfo.FromProj4String(NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_NSIDC_EASE_Grid_20_Global)
            Dim xy = {180.0, 30.0}
            ' ReprojectPoints converts xy in place: start index 0, one point, and no z values.
            DotSpatial.Projections.Reproject.ReprojectPoints(xy, Nothing, DotSpatial.Projections.KnownCoordinateSystems.Geographic.World.WGS1984, Cea, 0, 1)
            ' In this cylindrical projection x depends only on longitude, so 180 E gives the
            ' grid's corner x of 17367530.45 m at any latitude. It is checked to one decimal.
            Assert.Equal(17367530.45, xy(0), 1)
            DotSpatial.Projections.Reproject.ReprojectPoints(xy, Nothing, Cea, DotSpatial.Projections.KnownCoordinateSystems.Geographic.World.WGS1984, 0, 1)
            ' Projecting back must give latitude 30 to six decimals, which shows the inverse
            ' matches the forward projection.
            Assert.Equal(30.0, xy(1), 6)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the map server refuses a GetMap from an address not in ValidIPs (its error answer ends with
    ' Response.End) and the host goes on serving.
    <Fact>
    Public Sub MapServer_AfterRefusedRequest_HostGoesOn()
        Using Site As New MapServiceSite()
            ' The site's private working directory holds the configuration the server reads.
            Dim Dir = CStr(GetType(MapServiceSite).GetField("_Dir", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Site))
            Dim Config = IO.Path.Combine(Dir, "Config", "Data", "ConfigMapServer.xml")
            ' An empty ValidIPs element is replaced by one foreign address, so requests from this
            ' host are refused.
            IO.File.WriteAllText(Config, IO.File.ReadAllText(Config).Replace("<ValidIPs></ValidIPs>", "<ValidIPs>10.1.2.3</ValidIPs>"))
            Assert.Contains("Your IP-Adress is not valid to use this service.", Site.Get("SERVICE=WMS&REQUEST=GetMap&LAYERS=Beobachtungen&SRS=EPSG:4326&BBOX=13.0,52.3,13.1,52.4&WIDTH=64&HEIGHT=64&FORMAT=image/png"))
            Assert.Contains("Your IP-Adress is not valid to use this service.", Site.Get("SERVICE=WFS&REQUEST=GetFeature&TYPENAME=mbcs:Beobachtungen&BBOX=13.0,52.3,13.1,52.4"))
            ' A request after the two refusals still gets its capabilities document, so the host
            ' survived the ended responses.
            Assert.Contains("WMS_Capabilities", Site.Get("SERVICE=WMS&REQUEST=GetCapabilities"))
        End Using
    End Sub

    ' Job: the progress window's log (Darwin Core import's value mapping) shows its icons: the PNG bytes the
    ' log entries hold are painted as pictures under Mono, without an exception.
    <Fact>
    Public Sub ProgressLog_IconsArePainted()
        Dim Errors As New List(Of Exception)
        ' Exceptions thrown in UI handlers such as cell painting go to Application.ThreadException
        ' rather than to the test, so they are collected here.
        Dim Handler As Threading.ThreadExceptionEventHandler = Sub(s, e) Errors.Add(e.Exception)
        AddHandler Application.ThreadException, Handler
        Try
            Using frm As New NORNERIO.Standard.Components.Forms.frmProgress(True)
                frm.Show()
                frm.AddLogText("Ermittle Mapping: Art: Amsel", NORNERIO.Standard.Components.Forms.frmProgress.LogType.eInfo)
                frm.AddLogText("Warnung", NORNERIO.Standard.Components.Forms.frmProgress.LogType.eWarning)
                Dim Grid = CType(frm.Controls.Find("GridViewLogs", True)(0), DataGridView)
                ' The log grid is forced visible and repainted, so the icon cells are formatted
                ' and painted now.
                Grid.Visible = True
                Grid.Refresh()
                Application.DoEvents()
                ' The Img cell's formatted value must be an Image made from the entry's PNG bytes,
                ' not the raw bytes or text.
                Assert.IsAssignableFrom(Of Image)(Grid.Rows(0).Cells("Img").FormattedValue)
            End Using
        Finally
            ' Removed in Finally so the handler does not collect exceptions from later tests.
            RemoveHandler Application.ThreadException, Handler
        End Try
        Assert.Empty(Errors)
    End Sub

    ' Job: Bilder & Dokumente > "Datei öffnen" hands the selected file to the system (xdg-open) without ending
    ' the program.
    <Fact>
    Public Sub FileManager_OpenSelectedFile_HandsItOn()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "monohostfiles_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim FileName = IO.Path.Combine(Folder, "notiz.txt")
        IO.File.WriteAllText(FileName, "Teich")
        Try
            Main.Show()
            ' The file manager lists the folder named by PicturePath, so the new folder becomes
            ' its root.
            Main.Application.Parameter.PicturePath.ParameterValue = Folder
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_FileManager)
            Dim Page = Assert.IsType(Of FileManager)(Main.Page)
            Answering(Sub(f)
                          ' The file dialog's window keeps its FileDialog in a private owner
                          ' field. Windows without one are closed.
                          Dim Owner = f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                          If TypeOf Owner IsNot FileDialog Then f.Close() : Return
                          TestDb.OpenInFileDialog(Owner, FileName)
                      End Sub, Sub() Assert.True(Main.RunRibbonCommand(CType(frmMain.eMapsFilesCommand.FileManager_AddNewFiles, eMenuConstants))))
            Dim Grid = AllControls(Page).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            Grid.TableControl.Rows(0).Selected = True
            ' Setting the current cell to the first visible cell makes the selected row the one
            ' the command acts on.
            CType(Grid.TableControl, DataGridView).CurrentCell = Grid.TableControl.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
            ' Exactly one selected file, notiz.txt, is what OpenSelectedFile will hand on.
            Assert.Equal(1, Page.NumSelected)
            Assert.True(Main.RunRibbonCommand(CType(frmMain.eMapsFilesCommand.FileManager_OpenSelectedFile, eMenuConstants)))
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the cloud import's "Zugangsdaten prüfen" with a user name without its "#cloud" part offers the
    ' account's clouds; the one chosen completes the name, and the sign-in is checked with it.
    <Fact>
    Public Sub CloudImport_NameWithoutCloud_OffersTheClouds()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Server As New CloudServiceStandIn.CloudServer()
        Dim Base = "http://localhost:" & Server.Port & "/"
        ' Names and Values are paired by index: the cloud service address, the sign-in server base
        ' and the connection check all point at the local server.
        Dim Names = {"AK_MultiBaseCS_BaseClasses_MBCS_Cloud_Web_MBCS_Cloud", "AuthServerURL", "WebConnectionCheckURL"}
        Dim Values = {Base & "MBCS_Cloud.asmx", Base & "auth/realms/multibasecs/protocol/openid-connect/", Base & "MBCS_Cloud.asmx"}
        ' MySettings is not public in the program's assembly, so its Default instance and string
        ' indexer are reached by reflection.
        Dim t = GetType(clsApplication).Assembly.GetType("NORNERIO.MultiBaseCS.BaseClasses.My.MySettings")
        Dim Settings = t.GetProperty("Default").GetValue(Nothing)
        Dim Item = t.GetProperty("Item", New Type() {GetType(String)})
        ' The current values are saved so the Finally block can put them back for other tests.
        Dim Saved = Names.Select(Function(n) CStr(Item.GetValue(Settings, {n}))).ToList
        Dim Seen As New List(Of String)
        Try
            For i = 0 To Names.Length - 1 : Item.SetValue(Settings, Values(i), {Names(i)}) : Next
            ' One account with two clouds, numbered 7 and 9, so a name without a cloud part is
            ' ambiguous and the list must be offered.
            Server.AddAccount("anna", "geheim", 7, "Testcloud")
            Server.AddAccount("anna", "geheim", 9, "Zweite Cloud")
            Server.Start()
            Using Frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportCloud(App)
                Frm.Show()
                Dim User = CType(Frm.Controls.Find("txtBenutzername", True)(0), NORNERIO.Standard.Controls.DevEx.EingabeText)
                User.Value = "anna"
                CType(Frm.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.EingabePassword).Value = "geheim"
                Answering(Sub(f)
                              If TypeOf f Is NORNERIO.Standard.Components.Forms.DevEx.frmListSearch Then
                                  Dim Grid = AllControls(f).OfType(Of DataGridView).First
                                  ' The offered cloud names, sorted and joined, become Seen(0) and
                                  ' are compared with "Testcloud|Zweite Cloud" at the end.
                                  Seen.Add(String.Join("|", Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells("Bezeichnung").Value)).OrderBy(Function(s) s)))
                                  ' Choosing Zweite Cloud, number 9, should complete the user name
                                  ' to anna#9.
                                  Dim Row = Grid.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("Bezeichnung").Value) = "Zweite Cloud")
                                  Grid.ClearSelection()
                                  Row.Selected = True
                                  Grid.CurrentCell = Row.Cells("Bezeichnung")
                                  ' The list's accept button confirms the selected row as a user's
                                  ' OK would.
                                  CType(f.AcceptButton, Button).PerformClick()
                              Else
                                  ' Any other dialog is recorded by its caption, expected as
                                  ' Seen(1) with the sign-in result, and then closed.
                                  Seen.Add(f.Text)
                                  f.Close()
                              End If
                          End Sub, Sub() CType(Frm.Controls.Find("cmdCheckData", True)(0), Button).PerformClick())
                ' On failure the message shows the final name and every dialog seen, in order.
                Assert.True(CStr(User.Value) = "anna#9", CStr(User.Value) & ": " & String.Join(" / ", Seen))
            End Using
        Finally
            For i = 0 To Names.Length - 1 : Item.SetValue(Settings, Saved(i), {Names(i)}) : Next
            Server.Dispose()
        End Try
        Assert.Equal("Testcloud|Zweite Cloud", Seen(0))
        Assert.Equal("Zugangsdaten gültig", Seen(1))
    End Sub

End Class
