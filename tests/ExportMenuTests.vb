Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>The Shape/Excel/Habides+/Darwin Core exports of the main window's Export menu and the
''' universal file import's field mapping.</summary>
Public Class ExportMenuTests

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The program with one observation saved through the Eingabe page (Laubfrosch, Hyla arborea (Laurenti,
    ''' 1768)) at 13.4/52.5.</summary>
    Private Shared Function StartWithObservation(ByRef Cs As String) As frmMain
        Dim Main = Part003NavigationTests.Start(Cs)
        Main.Show()
        Part003NavigationTests.SaveObservations(Main, Cs, 1)
        Execute(Cs, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5; UPDATE tblArten SET Autor = '(Laurenti, 1768)' WHERE ID_Art = 1001")
        Return Main
    End Function

    ''' <summary>The program with three observations of Laubfrosch saved through the Eingabe page and five of Erdkröte, all
    ''' at 13.4/52.5, the Liste page filtered to the three of Laubfrosch.</summary>
    Private Shared Function StartWithFilteredListe(ByRef Cs As String) As frmMain
        Dim Main = Part003NavigationTests.Start(Cs)
        Main.Show()
        Part003NavigationTests.SaveObservations(Main, Cs, 3)
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1002, @p0, '1.0.0.1002', 'Bufo bufo', 'Erdkröte', 1)", Guid.NewGuid)
        For i = 1 To 5 : Execute(Cs, "INSERT INTO tblDaten (GUID_Daten, ID_Art, Datum) VALUES (@p0, 1002, @p1)", Guid.NewGuid, #5/1/2024#) : Next
        Execute(Cs, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5")
        Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Liste)
        Dim Liste = Assert.IsType(Of ctlListe)(Main.Page)
        Part003ListeTests.CountDone(Liste)   ' the Liste loads and counts when opened
        Assert.True(Liste.SetFilter(clsBeobachtungenList.eFilterModus.BenutzerSQL, "tblDaten.ID_Art=1001", NoMessage:=True))
        Assert.Equal("3 Treffer", Part003ListeTests.CountDone(Liste))
        Assert.Equal(3, Liste.FilterItems_List.Count)
        Return Main
    End Function

    ''' <summary>Clicks an item of the main menu while a timer answers each modal window once: a wizard goes to OnWizard,
    ''' any other window (the closing message) is closed.</summary>
    Private Shared Sub ClickMenu(Main As frmMain, Menu As String, Item As eMenuConstants, OnWizard As Action(Of Form))
        Dim Done As New HashSet(Of Form)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not Done.Contains(x))
                                    If f Is Nothing Then Exit Sub
                                    Done.Add(f)
                                    If f.Controls.Find("WizardControl", True).Length > 0 Then OnWizard(f) Else f.Close()
                                End Sub
        Try
            Answer.Start()
            Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).First(Function(m) m.Text = Menu).DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = Item.ToString).PerformClick()
        Finally
            Answer.Dispose()
        End Try
    End Sub

    ' Job: Export > Shape with the wizard's default precision ("genaue Koordinaten") keeps the observation at
    ' its own coordinates (it was put on its TK25 sheet's centre).
    <Fact>
    Public Sub ShapeExport_DefaultPrecision_KeepsExactPoint()
        Dim Cs As String = ""
        Dim Main = StartWithObservation(Cs)
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "exp_shape_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim File = IO.Path.Combine(Dir, "beob.shp")
        ' The wizard's default precision counts only while no finished wizard saved another one.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
        Dim Saved = Registry.Get34uFormSetting(Title, "Assistents.frmAssiShapeExport", "RasterGenauigkeitBeobachtungen", "")
        Registry.Delete34uFormSetting(Title, "Assistents.frmAssiShapeExport", "RasterGenauigkeitBeobachtungen")
        Try
            ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_Shape_ShapeFile, Sub(f)
                                                                                          CType(f.Controls.Find("txtShapeFile", True)(0), Object).Value = File
                                                                                          CType(f.Controls.Find("optDataBase", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True   ' "Gesamte Datenbank" (the default, the Liste page's filter, is not open)
                                                                                          f.DialogResult = DialogResult.OK
                                                                                      End Sub)
            Dim Shape = DotSpatial.Data.FeatureSet.Open(File)
            Assert.Equal((13.4, 52.5), (Math.Round(Shape.Features.Single.Geometry.Coordinate.X, 5), Math.Round(Shape.Features.Single.Geometry.Coordinate.Y, 5)))
        Finally
            If Saved <> "" Then Registry.Save34uFormSetting(Title, "Assistents.frmAssiShapeExport", "RasterGenauigkeitBeobachtungen", Saved)
            Main.Dispose()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    ' Job: Export > Excel writes the species' German and scientific names and author (the cells stayed empty);
    ' with the groups "Beobachtung" and "Orte" ticked, the observation's place's Nummer under its header (no rows
    ' were written).
    <Fact>
    Public Sub ExcelExport_WritesSpeciesNamesAndAuthor()
        Dim Cs As String = ""
        Dim Main = StartWithObservation(Cs)
        Dim Ort = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Nummer, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p0, 'Großer Garten', 'GG-12', 0, 0, 0, 1); UPDATE tblDaten SET GUID_Ort = @p0; INSERT INTO tblDaten (GUID_Daten, ID_Art, Datum, GUID_Ort) VALUES (@p1, 1001, @p2, @p0)", Ort, Guid.NewGuid, #5/1/2024#)   ' one without coordinates and LAEA cells
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "exp_excel_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Try
            ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_XLSX, Sub(f)
                                                                                CType(f.Controls.Find("txtShapeFile", True)(0), Object).Value = File
                                                                                CType(f.Controls.Find("optDataBase", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True   ' "Gesamte Datenbank" (the default, the Liste page's filter, is not open)
                                                                                For Each Group In CType(f.Controls.Find("TreeListView", True)(0), TreeView).Nodes.Cast(Of TreeNode).Where(Function(n) n.Text = "Beobachtung" OrElse n.Text = "Orte")
                                                                                    For Each n As TreeNode In Group.Nodes : n.Checked = True : Next   ' the group's box ticks all its fields
                                                                                Next
                                                                                f.DialogResult = DialogResult.OK
                                                                            End Sub)
            Using Doc = DocumentFormat.OpenXml.Packaging.SpreadsheetDocument.Open(File, False)
                Dim Text = Doc.WorkbookPart.WorksheetParts.First.Worksheet.InnerText & Doc.WorkbookPart.SharedStringTablePart?.SharedStringTable.InnerText
                Assert.Contains("Laubfrosch", Text)
                Assert.Contains("Hyla arborea", Text)
                Assert.Contains("(Laurenti, 1768)", Text)
                Dim Rows = Doc.WorkbookPart.WorksheetParts.First.Worksheet.Descendants(Of DocumentFormat.OpenXml.Spreadsheet.Row).Select(Function(r) r.Elements(Of DocumentFormat.OpenXml.Spreadsheet.Cell).Select(Function(c) c.InnerText).ToList).ToList
                Assert.All(Rows.Skip(1), Sub(r) Assert.Equal("GG-12", r(Rows(0).IndexOf("Nummer"))))   ' under its header (empty LAEA cell names had no cell)
            End Using
        Finally
            Main.Dispose()
            IO.File.Delete(File)
        End Try
    End Sub

    ' Job: Export > Habides+: Fertigstellen on the last page closes the wizard with OK, so the file is written.
    <Fact>
    Public Sub HabidesPlus_Finish_WritesFile()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (3001, @p0, '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3)", Guid.NewGuid)
        Execute(Cs, "INSERT INTO tblUserRefList (ID_URef, ID_UF, ItemValue, Flag_Visible, Flag_Deleted) VALUES (9105, 105, 'Schutz der Fauna', 1, 0)")
        Dim Grund As String = Nothing
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "exp_habides_" & Guid.NewGuid.ToString("N") & ".xml")
        ' The wizard saves its fields on each step; they are put back afterwards.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle, Form = "Assistents.frmAssiExportHabidesPlus"
        Dim Saved = Registry.Get34uFormSettingKeys(Title, Form).ToDictionary(Function(k) k, Function(k) Registry.Get34uFormSetting(Title, Form, k, ""))
        Try
            Main.Show()
            ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_XML_Habides_Plus, Sub(f)
                                                                                            CObj(f).IDs_Art = New List(Of Integer) From {3001}
                                                                                            CObj(f).AddListItem(3, "9105")   ' a reason shows its text from the reasons list
                                                                                            Grund = CType(f.Controls.Find("lstGrund", True)(0), ListBox).Items(0).ToString
                                                                                            CType(f.Controls.Find("txtFileName", True)(0), Object).Value = File
                                                                                            Dim W = CType(f.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl)
                                                                                            For i = 1 To W.WizardPages.Length - 1 : W.NextButton.PerformClick() : Next
                                                                                            W.FinishButton.PerformClick()
                                                                                            If f.Visible Then f.Close()
                                                                                        End Sub)
            Assert.Equal("Lutra lutra", XDocument.Load(File).Root.Element("derogation").Element("species").Value)
            Assert.Equal("Schutz der Fauna", Grund)
        Finally
            For Each Key In Registry.Get34uFormSettingKeys(Title, Form)
                If Saved.ContainsKey(Key) Then Registry.Save34uFormSetting(Title, Form, Key, Saved(Key)) Else Registry.Delete34uFormSetting(Title, Form, Key)
            Next
            Main.Dispose()
            IO.File.Delete(File)
        End Try
    End Sub

    ' Job: the universal file import shows the file's columns with their mapped target field on the
    ' Feldzuordnung page, and a changed mapping reaches the wizard's field mapping.
    <Fact>
    Public Sub FileImport_FieldMappingGrid_ShowsAndChangesMapping()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Table As New DataTable("Beobachtungen")
        For Each Col In {"Art", "Datum", "Bemerkung"} : Table.Columns.Add(Col) : Next
        Table.Rows.Add("Hyla arborea", "2024-05-01", "Teich")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "imp_mapping_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, Datei))
        Try
            Using Frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen(Main.Application)
                Frm.Show()
                GetType(NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen).GetMethod("RefreshTables", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Datei})
                Dim W = CType(Frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
                For i = 1 To 3 : W.Weiter() : Next
                Assert.Equal("Page_FieldMapping", W.SelectedPage.Name)
                For i = 1 To 5 : System.Windows.Forms.Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                Dim Grid = CType(Frm.Controls.Find("DataGrid_FieldMapping", True)(0), Control)
                Dim View = Part003NavigationTests_Descendants(Grid).OfType(Of DataGridView).First
                Dim Rows = View.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells("Caption").Value), Function(r) r)
                Assert.Equal({"Art", "Bemerkung", "Datum"}, Rows.Keys.OrderBy(Function(k) k).ToArray)
                Assert.Equal(Frm.FieldMapping("BEMERKUNG").Key.ToUpper, CStr(Rows("Bemerkung").Cells("Mapping").Value).ToUpper)
                Rows("Bemerkung").Cells("Mapping").Value = "-"
                Assert.False(Frm.FieldMapping.ContainsKey("BEMERKUNG"))
            End Using
        Finally
            Main.Dispose()
            IO.File.Delete(Datei)
        End Try
    End Sub

    Private Shared Function Part003NavigationTests_Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Part003NavigationTests_Descendants(x)))
    End Function

    ' Job: Export > Darwin Core with "Aktueller Filter" exports the observations the Liste page's filter shows
    ' (it said there was no data).
    <Fact>
    Public Sub DarwinCore_ActiveFilter_ExportsListObservations()
        Dim Cs As String = ""
        Dim Main = StartWithObservation(Cs)
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "exp_dwc_" & Guid.NewGuid.ToString("N"), "dwc.zip")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(File))
        Try
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Liste = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Liste)   ' the Liste loads and counts when opened
            Assert.Single(Liste.FilterItems_List)
            ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_DarwinCore, Sub(f)
                                                                                      CType(f.Controls.Find("optFilter", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                                                                                      CType(f.Controls.Find("optDataBase", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = False
                                                                                      CType(f.Controls.Find("txtExportPath", True)(0), Object).Value = File
                                                                                      f.DialogResult = DialogResult.OK
                                                                                  End Sub)
            Using Zip = IO.Compression.ZipFile.OpenRead(File)
                Using R As New IO.StreamReader(Zip.GetEntry("occurrence.txt").Open())
                    Dim Lines = R.ReadToEnd.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Assert.Equal(2, Lines.Length)
                    Assert.Contains("Hyla arborea", Lines(1))
                End Using
            End Using
        Finally
            Main.Dispose()
            IO.Directory.Delete(IO.Path.GetDirectoryName(File), True)
        End Try
    End Sub

    ' Job: Export > Naturgucker, Werbeo, Coleoweb, Ornitho and BirdBase (SDF, EURING) open their wizard (its
    ' designer's resources were missing).
    <Theory>
    <InlineData(eMenuConstants.cMenu_Export_REST_Naturgucker, "frmAssiExportNaturgucker")>
    <InlineData(eMenuConstants.cMenu_Export_REST_Werbeo, "frmAssiExportWerbeo")>
    <InlineData(eMenuConstants.cMenu_Export_REST_Coleoweb, "frmAssiExportColeoweb")>
    <InlineData(eMenuConstants.cMenu_Export_REST_Ornitho, "frmAssiExportOrnitho")>
    <InlineData(eMenuConstants.cMenu_Export_SDF, "frmAssiExportBirdBase")>
    <InlineData(eMenuConstants.cMenu_Export_Euring, "frmAssiExportBirdBase")>
    Public Sub PortalAndBirdBaseExports_OpenTheirWizard(Item As eMenuConstants, Wizard As String)
        Dim Main = Part003NavigationTests.Start()
        Dim Opened As String = Nothing
        Try
            Main.Show()
            ClickMenu(Main, "Export", Item, Sub(f)
                                                Opened = f.GetType.Name
                                                f.Close()
                                            End Sub)
            Assert.Equal(Wizard, Opened)
        Finally
            Main.Dispose()
        End Try
    End Sub

    ' Job: Export > Webservice, Werbeo with the wizard's "Aktueller Filter" (its default) maps the species
    ' of the Liste page's filter and sends those observations (Weiter threw a NullReferenceException: the wizard opened
    ' without the filter). Job: portal and project are chosen from the lists the portal (the stand-in)
    ' gives, and the observations reach that project (both fields were plain boxes showing "0").
    <Fact>
    Public Sub Werbeo_ActiveFilter_SendsListObservations()
        Dim Cs As String = ""
        Dim Main = StartWithFilteredListe(Cs)
        Dim Free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Free.Start() : Dim Port = CType(Free.LocalEndpoint, Net.IPEndPoint).Port : Free.Stop()
        Dim OldURL = CloudAndFileImportTests.SetSetting("WerbeoURL", "http://localhost:" & Port & "/werbeo/api/v1")
        ' The wizard saves its login, options and species mapping; they are put back afterwards.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
        Dim Sections = {"Assistents.frmAssiExportWerbeo", "Assistents.frmAssiExportWerbeo_ArtMapping_3"}
        Dim Saved = Sections.Select(Function(s) Registry.Get34uFormSettingKeys(Title, s).ToDictionary(Function(k) k, Function(k) Registry.Get34uFormSetting(Title, s, k, ""))).ToList
        Dim Seen As New List(Of String), Tm As Timer() = {}, Mapped As New List(Of Integer)
        Using Srv As New WerbeoServiceStandIn.WerbeoServer(Port, New Dictionary(Of String, String) From {{"wb@example.org", "geheim"}},
                                                           New Dictionary(Of Integer, String) From {{3, "Flora"}}, New Dictionary(Of Integer, String) From {{77, "Hyla arborea"}})
            Try
                Srv.Start()
                Dim Rest As New clsREST_Werbeo(Main.Application)
                Dim Survey As New clsREST_Werbeo_Survey With {.name = "MBCS Frösche"}
                Survey.AddTag("MBCS")
                Rest.CreateSurvey(Rest.CheckLoginData("wb@example.org", "geheim"), 3, Survey, "")
                Tm = CloudAndFileImportTests.Answer(Of NORNERIO.MultiBaseCS.Assistents.frmAssiExportWerbeo)(Seen,
                    Sub(f)
                        Dim W = CType(f.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl)
                        W.NextButton.PerformClick()
                        CType(f.Controls.Find("txtBenutzername", True)(0), Object).Value = "wb@example.org"
                        CType(f.Controls.Find("txtPassword", True)(0), Object).Value = "geheim"
                        W.NextButton.PerformClick()
                        Pick(f, "txtPortal", "Flora")
                        Pick(f, "txtSurvey", "MBCS Frösche")
                        W.NextButton.PerformClick()
                        Mapped.AddRange(CObj(f).ArtMapping.Keys)
                        W.FinishButton.PerformClick()
                    End Sub)
                Main.Menu_Clicked(eMenuConstants.cMenu_Export_REST_Werbeo)
                Assert.Equal({1001}, Mapped)
                Assert.Equal({77, 77, 77}, Srv.Occurrences.Select(Function(o) CInt(o("taxon")("id"))))
            Finally
                For Each t In Tm : t.Dispose() : Next
                CloudAndFileImportTests.SetSetting("WerbeoURL", OldURL)
                For i = 0 To Sections.Length - 1
                    For Each Key In Registry.Get34uFormSettingKeys(Title, Sections(i))
                        If Saved(i).ContainsKey(Key) Then Registry.Save34uFormSetting(Title, Sections(i), Key, Saved(i)(Key)) Else Registry.Delete34uFormSetting(Title, Sections(i), Key)
                    Next
                Next
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: Import > Webservice, Werbeo: after the sign-in, portal and project are chosen from the lists
    ' the portal (the stand-in) gives, and with a date range the project's occurrence is stored (both fields were plain
    ' boxes showing "0": "Bitte wählen Sie ein Portal für den Import aus.").
    <Fact>
    Public Sub WerbeoImport_PortalAndProjectPicked_StoresOccurrences()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Free.Start() : Dim Port = CType(Free.LocalEndpoint, Net.IPEndPoint).Port : Free.Stop()
        Dim OldURL = CloudAndFileImportTests.SetSetting("WerbeoURL", "http://localhost:" & Port & "/werbeo/api/v1")
        ' The wizard saves its login, choices and dates; they are put back afterwards.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle, Section = "Assistents.frmAssiImportWerbeo"
        Dim Saved = Registry.Get34uFormSettingKeys(Title, Section).ToDictionary(Function(k) k, Function(k) Registry.Get34uFormSetting(Title, Section, k, ""))
        Dim Seen As New List(Of String), Tm As Timer() = {}
        Using Srv As New WerbeoServiceStandIn.WerbeoServer(Port, New Dictionary(Of String, String) From {{"wb@example.org", "geheim"}},
                                                           New Dictionary(Of Integer, String) From {{5, "Flora Sachsen"}}, New Dictionary(Of Integer, String) From {{77, "Abies alba"}})
            Try
                Srv.Start()
                Main.Show()
                ' The project "Tannen" of the portal holds an observation (sent there as the export does), which then leaves the database.
                Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @p0, '6.0.0.2001', 'Abies alba', 'Weiß-Tanne', 6)", Guid.NewGuid)
                Dim B As New clsBeobachtung(Main.Application) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1), .AnzahlMin = 3}
                Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
                Execute(Cs, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5")
                Dim Rest As New clsREST_Werbeo(Main.Application)
                Dim Token = Rest.CheckLoginData("wb@example.org", "geheim")
                Dim Survey As New clsREST_Werbeo_Survey With {.name = "Tannen"}
                Survey.AddTag("MBCS")
                Survey.id = Rest.CreateSurvey(Token, 5, Survey, "")
                Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_REST_Werbeo(Main.Application) With {.ShowProgress = False, .ShowMessages = False, .Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_REST_Werbeo_Properties With {
                    .EMailAdresse = "wb@example.org", .Password = "geheim", .ID_Portal = 5, .ID_Survey = Survey.id, .ArtMapping = New Dictionary(Of Integer, Integer), .IsGetTaxonMapping = True}}
                Export.Observations.Add(B.GUID_Daten)
                Assert.True(Export.StartExport() AndAlso Export.DoExport())
                Survey.tags.Clear()   ' the import takes only projects without the MultiBaseCS tag
                Rest.CreateSurvey(Token, 5, Survey, "")
                Execute(Cs, "DELETE FROM tblDatenZusatz; DELETE FROM tblDaten")
                Tm = CloudAndFileImportTests.Answer(Of NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportWerbeo)(Seen,
                    Sub(f)
                        Dim W = CType(f.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
                        CType(f.Controls.Find("txtBenutzername", True)(0), Object).Value = "wb@example.org"
                        CType(f.Controls.Find("txtPassword", True)(0), Object).Value = "geheim"
                        W.PerformNextClick()
                        Pick(f, "txtPortal", "Flora Sachsen")
                        Pick(f, "txtSurvey", "Tannen")
                        CType(f.Controls.Find("txtDatumStart", True)(0), Object).Value = "01.01.2024"
                        CType(f.Controls.Find("txtDatumEnde", True)(0), Object).Value = "31.12.2024"
                        W.PerformNextClick()
                        W.PerformFinishClick()
                    End Sub)
                Main.Application.Version.AppType = eAppType.Professional ' the Server edition's import start asks the licence server (the stand-in refuses)
                Main.Application.User.GUID_User = Guid.NewGuid.ToString("B") ' the user of the session (the test session has none logged in)
                Main.Menu_Clicked(eMenuConstants.cMenu_Import_REST_Werbeo)
                Dim Row = Main.Application.Database.GetDataset("SELECT GUID_Daten, ID_Art, Datum, Anzahl_Min FROM tblDaten").Tables(0).Rows.Cast(Of DataRow).SingleOrDefault()
                Assert.True(Row IsNot Nothing, String.Join("; ", Seen))
                Assert.Equal({Guid.Parse(B.GUID_Daten).ToString, "2001", "2024-05-01", "3"}, {Guid.Parse(Row(0).ToString).ToString, CStr(Row(1)), CDate(Row(2)).ToString("yyyy-MM-dd"), CStr(Row(3))})
            Finally
                For Each t In Tm : t.Dispose() : Next
                CloudAndFileImportTests.SetSetting("WerbeoURL", OldURL)
                For Each Key In Registry.Get34uFormSettingKeys(Title, Section)
                    If Saved.ContainsKey(Key) Then Registry.Save34uFormSetting(Title, Section, Key, Saved(Key)) Else Registry.Delete34uFormSetting(Title, Section, Key)
                Next
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: Export > Shape and Export > MultiBaseCS-Datei with the wizards' "Aktueller Filter" (their
    ' default) export the observations of the Liste page's filter (both exported the whole database).
    <Fact>
    Public Sub ShapeAndMbcs_ActiveFilter_ExportListObservations()
        Dim Cs As String = ""
        Dim Main = StartWithFilteredListe(Cs)
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "p070_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim Shp = IO.Path.Combine(Dir, "beob.shp"), Mbce As String = ""
        ' The MBCS wizard proposes the last file name it was finished with; it is put back afterwards.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
        Dim LastName = Registry.Get34uFormSetting(Title, "Assistents.frmAssiExportMBCS", "FileName", "")
        Try
            ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_Shape_ShapeFile, Sub(f)
                                                                                          CType(f.Controls.Find("txtShapeFile", True)(0), Object).Value = Shp
                                                                                          f.DialogResult = DialogResult.OK
                                                                                      End Sub)
            Assert.Equal(3, DotSpatial.Data.FeatureSet.Open(Shp).Features.Count)
            ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_MBCE, Sub(f)
                                                                                Dim Field As Object = f.Controls.Find("txtFileName", True)(0)
                                                                                Mbce = IO.Path.Combine(Dir, "export" & IO.Path.GetExtension(CStr(Field.Value)))
                                                                                Field.Value = Mbce
                                                                                MbcsFileMenuTests.Finish(f)
                                                                            End Sub)
            Using c As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & Mbce)
                c.Open()
                Using cmd As New System.Data.SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM tblDaten", c)
                    Assert.Equal(3, CInt(cmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            Registry.Save34uFormSetting(Title, "Assistents.frmAssiExportMBCS", "FileName", LastName)
            Main.Dispose()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    ''' <summary>Chooses the entry with this text in the list a field of the wizard shows, as a click in its drop-down does.</summary>
    Private Shared Sub Pick(f As Form, Field As String, Text As String)
        Dim Combo = f.Controls.Find(Field, True)(0).Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single(Function(c) c.Visible)
        Combo.SelectedIndex = Combo.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList().IndexOf(Text)
    End Sub

    ' Job: Export > BirdBase, SDF-Datei to two new files typed into the file page's fields, then
    ' "Fertigstellen" clicked: the wizard takes them (leaving a field said "Ungültige Datei", as for a file to open) and
    ' the ringing is written to the ringing file.
    <Fact>
    Public Sub BirdBaseSdf_NewFilesTyped_AreWritten()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Code_Beringer, ID_Personentyp, Flag_Deleted, Flag_Visible) VALUES (@p0, 'Beringer', 'AB12', 4, 0, 1);" &
                    "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p1, 7, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", Ringer, Ort)
        Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
            .ID_Art = 1, .ID_Alter = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
        Assert.True(B.Store())
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "p066b_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim Seen As New List(Of String), Tm As Timer() = {}
        Try
            Main.Show()
            Tm = CloudAndFileImportTests.Answer(Of NORNERIO.MultiBaseCS.Assistents.frmAssiExportBirdBase)(Seen,
                Sub(f)
                    Dim W = CType(f.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl)
                    W.NextButton.PerformClick()
                    CType(f.Controls.Find("optDataBase", True)(0), ComponentFactory.Krypton.Toolkit.KryptonRadioButton).Checked = True
                    W.NextButton.PerformClick()
                    For Each Field In {("txtFileName", "B2.SDF"), ("txtFileName2", "W2.SDF")}
                        Dim Box = f.Controls.Find(Field.Item1, True)(0).Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single(Function(c) c.Visible)
                        Box.Focus()
                        Box.Text = IO.Path.Combine(Dir, Field.Item2)
                    Next
                    Part003MasterDataTests.ClickAt(W.FinishButton, W.FinishButton.ClientRectangle)
                End Sub)
            Main.Menu_Clicked(eMenuConstants.cMenu_Export_SDF)
            Assert.Equal("frmAssiExportBirdBase", Seen(0))
            Assert.DoesNotContain(Seen, Function(s) s.Contains("Ungültige Datei"))
            Assert.Contains("12345", IO.File.ReadAllText(IO.Path.Combine(Dir, "B2.SDF")))
        Finally
            For Each t In Tm : t.Dispose() : Next
            Main.Dispose()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

End Class
