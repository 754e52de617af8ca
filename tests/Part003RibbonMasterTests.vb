Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the ribbon tabs Stammdaten, Auswertung, Etikettendruck and Kartenexport of the main window, and the Hilfe entries of its app menu.</summary>
Public Class Part003RibbonMasterTests

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A timer that answers the modal dialogs a command opens: the first one (a file dialog) is accepted with its
    ''' default file name, every later one (the result message) is closed. Seen names the dialogs.</summary>
    Private Shared Function AcceptFirstDialog(Seen As List(Of String)) As Timer
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Return
                                    Seen.Add(f.GetType.Name)
                                    If Seen.Count = 1 AndAlso f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() Else f.Close()
                                End Sub
        Return Answer
    End Function

    Private Shared Function NewFolder() As String
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_p003rm_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ' Job: the Stammdaten tab's Excel export writes the species list shown (save dialog answered with its default name).
    <Fact>
    Public Sub Stammdaten_ExcelExport_WritesSpeciesList()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Folder = NewFolder()
        Dim Seen As New List(Of String)
        Dim Answer = AcceptFirstDialog(Seen)
        Try
            Execute(Cs, "INSERT INTO tblKategorie (ID_Kategorie, Kategorie) SELECT 4, 'Vögel' WHERE NOT EXISTS (SELECT 1 FROM tblKategorie WHERE ID_Kategorie=4);" &
                        "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, Flag_Visible) VALUES (2001, @p0, '4.0.0.2001', 'Turdus merula', 'Amsel', 4, 1)", Guid.NewGuid)
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Assert.Equal("Stammdaten", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
            Dim App = Main.Application
            App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, "Forms.ctlMasterData", "LastExportXLSXFile", IO.Path.Combine(Folder, "alt.xlsx"))

            Answer.Start()
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Stammdaten_ExcelExport))
            Answer.Stop()

            Dim File = Assert.Single(IO.Directory.GetFiles(Folder, "*.xlsx"))
            Using Doc = DocumentFormat.OpenXml.Packaging.SpreadsheetDocument.Open(File, False)
                Dim Text = Doc.WorkbookPart.WorksheetParts.First.Worksheet.InnerText & If(Doc.WorkbookPart.SharedStringTablePart?.SharedStringTable.InnerText, "")
                Assert.Contains("Turdus merula", Text)
            End Using
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the Auswertung tab's month phenogram, its wizard finished on "Gesamte Datenbank", counts the observations per month in a chart.
    <Fact>
    Public Sub Auswertung_PhaenogrammMonat_RunsAnalysisAfterWizard()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Finish As New Timer With {.Interval = 200}
        AddHandler Finish.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso x.GetType.Name = "frmAssiAnalysis")
                                    If f Is Nothing Then Return
                                    Finish.Stop()
                                    CType(f.Controls.Find("optDataBase", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                                    CType(f.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx).PerformFinishClick()
                                End Sub
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Part003NavigationTests.SaveObservations(Main, Cs, 2)
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.ShowProgress = False

            Finish.Start()
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Auswertung_Phaenogramm_Monat))
            Finish.Stop()

            Assert.True(Page.HasChart)
            Assert.Equal("Phänogramm (Monat)", Page.Title)
            Assert.Equal({0, 0, 0, 0, 2, 0, 0, 0, 0, 0, 0, 0}.Select(Function(n) CDbl(n)), Assert.Single(Page.ChartControl.Series).Points.Select(Function(p) p.YValues(0)))
            Assert.True(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_Auswertung_Speichern).Enabled)
        Finally
            Finish.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the Etikettendruck tab's PDF export writes the labels of the observations handed to the page.
    <Fact>
    Public Sub Etiketten_ExportPDF_WritesLabelsOfHandedObservations()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Folder = NewFolder()
        Dim Seen As New List(Of String)
        Dim Answer = AcceptFirstDialog(Seen)
        Dim Daten = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, Autor, ID_Kategorie) VALUES (2001, @p0, '7.0.0.2001', 'Amanita muscaria', 'Fliegenpilz', '(L.) Lam.', 7);" &
                    "INSERT INTO tblDaten (ID_Daten, GUID_Daten, ID_Art, Ortsbezeichnung) VALUES (1, @p1, 2001, 'Buchenwald')", Guid.NewGuid, Daten)
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Etikettendruck)
            Dim Page = Assert.IsType(Of ctlEtiketten)(Main.Page)
            Assert.False(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_Etiketten_ExportPDF).Enabled)
            ' As the Liste page's AddToEtikettendruck hands them on: each observation by its GUID.
            Page.Add_GUID_Daten(Daten.ToString)
            Dim App = Main.Application
            App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, "Forms.ctlEtiketten", "LastSavePDFFile", IO.Path.Combine(Folder, "alt.pdf"))

            Answer.Start()
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Etiketten_ExportPDF))
            Answer.Stop()

            Dim Pdf = IO.Path.Combine(Folder, "MultiBaseCS-Etiketten.pdf")
            Assert.True(IO.File.Exists(Pdf), String.Join(", ", Seen))
            Dim Reader As New iTextSharp.text.pdf.PdfReader(Pdf)
            Assert.Equal(1, Reader.NumberOfPages)
            Reader.Close()
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the Kartenexport tab draws a map from the whole database with the template chosen in the wizard, and its
    ' save command writes the map as an image (save dialog answered with its default name).
    <Fact>
    Public Sub ExportMap_MapFromDataBase_AndSave_WritesMapImage()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Folder = NewFolder()
        Dim Template As String = Nothing
        Dim Seen As New List(Of String)
        Dim Answer = AcceptFirstDialog(Seen)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.Assistents.frmAssiExportMap).FirstOrDefault(Function(x) x.Visible)
                                    If f IsNot Nothing Then Closer.Stop() : f.DialogResult = DialogResult.OK
                                End Sub
        Execute(Cs, "INSERT INTO tblDaten (GUID_Daten, ID_Art, xWGS84, yWGS84) VALUES (@p0, 1, 11.0, 50.5), (@p1, 2, 10.5, 50.5)", Guid.NewGuid, Guid.NewGuid)
        Try
            Main.Show()
            ' The find-point template of Part003ExportMapTests: species 1 red on a white 200 x 100 map of 10..12 E / 50..51 N.
            Template = CStr(GetType(Part003ExportMapTests).GetMethod("WriteTemplate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {Main.Application}))
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_ExportMap)
            Dim Page = Assert.IsType(Of ctlExportMap)(Main.Page)
            Assert.False(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_ExportMap_Speichern).Enabled)

            Closer.Start()
            ' Mono's PictureBox may throw when the wizard's template preview is loaded twice (see Part003ExportMapTests): retried.
            For Attempt = 1 To 3
                Try
                    Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_ExportMap_MapFromDataBase))
                    Exit For
                Catch ex As NotSupportedException When Attempt < 3
                    Closer.Start()
                End Try
            Next
            Closer.Stop()
            Assert.True(Page.HasGeoRefImage)

            Dim App = Main.Application
            App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, "Forms.ctlExportMap", "LastSaveMapFile", IO.Path.Combine(Folder, "alt.png"))
            Answer.Start()
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_ExportMap_Speichern))
            Answer.Stop()

            Dim MapFile = IO.Path.Combine(Folder, "Verbreitungskarte.png")
            Assert.True(IO.File.Exists(MapFile), String.Join(", ", Seen))
            Using Map = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(MapFile)))
                Assert.Equal(Color.Red.ToArgb, Map.GetPixel(100, 50).ToArgb)    ' species 1 at 11 E / 50.5 N
                Assert.Equal(Color.White.ToArgb, Map.GetPixel(50, 50).ToArgb)   ' species 2 is not in the layer
            End Using
        Finally
            Answer.Dispose()
            Closer.Dispose()
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
            If Template IsNot Nothing Then IO.Directory.Delete(Template, True)
        End Try
    End Sub

    ' Job: the app menu's Hilfe entry "Fehlende Art anlegen" opens the form for reporting a missing species.
    <Fact>
    Public Sub AppMenu_CreateMissingSpecies_OpensItsForm()
        Dim Main = Part003NavigationTests.Start()
        Dim Seen As New List(Of String)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f IsNot Nothing Then Seen.Add(f.GetType.FullName) : f.Close()
                                End Sub
        Try
            Main.Show()
            Dim AppMenu = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).First(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem).Any(Function(i) i.Name = eMenuConstants.cMenu_AppMenu_Hilfe.ToString))
            Answer.Start()
            AppMenu.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Name = eMenuConstants.cMenu_Hilfe_CreateMissingSpecies.ToString).PerformClick()
            Answer.Stop()
            Assert.Equal({"NORNERIO.MultiBaseCS.Forms.DevEx.frmCreateMissingSpecies"}, Seen)
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the app menu's Hilfe entries Fehlerprotokoll and Aktionsprotokoll show the error and action log lists of the Stammdaten page,
    ' also when Stammdaten was left showing the species tree (the tree stayed).
    <Fact>
    Public Sub AppMenu_Protokolle_ShowLogListsInStammdaten()
        Dim Main = Part003NavigationTests.Start()
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Main.Navigator.GetType.GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main.Navigator, {New ToolStripMenuItem With {.Tag = CInt(eMenuConstants.cMenu_Stammdaten_Artenbaum)}, EventArgs.Empty})
            Main.Menu_Clicked(eMenuConstants.cMenu_Hilfe_Fehlerprotokoll)
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Assert.Equal(eMasterData.ErrorLog, Page.Type)
            Assert.True(CBool(Page.IsGridVisible))
            Main.Menu_Clicked(eMenuConstants.cMenu_Hilfe_Aktionsprotokoll)
            Assert.Equal(eMasterData.ActionLog, Page.Type)
            Assert.True(Page.IsFieldInDataset("Aktion"))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Stammdaten › Arten › Vögel, then › Artenbaum; ribbon › Artensuche › "Artensuche Voegel" opens the group's species
    ' search and the tree goes to the species chosen there (the ribbon kept the grid's disabled entries);
    ' in the list, the grid menu's "Im Artenbaum anzeigen" goes to the tree at the selected species, or at the species of the
    ' row whose header was right-clicked.
    <Fact>
    Public Sub Artenbaum_ArtensucheVoegel_GoesToChosenSpecies()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Listed As Integer = -1
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.DevEx.frmListSearch).FirstOrDefault(Function(x) x.Visible)
                                    If f Is Nothing Then Return
                                    Answer.Stop()
                                    Listed = f.Datatable.Rows.Count
                                    Dim Flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
                                    Dim View As Object = f.GetType.GetProperty("DataGridView", Flags).GetValue(f)
                                    For r = 0 To View.RowCount - 1
                                        If CInt(View.GetRowCellValue(r, "ID_Art")) = 2002 Then View.ClearSelection() : View.SelectRow(r)
                                    Next
                                    f.GetType.GetMethod("OKButtonClick", Flags).Invoke(f, Nothing)
                                    If f.Visible Then f.Close()
                                End Sub
        Try
            Execute(Cs, "INSERT INTO tblKategorie (ID_Kategorie, Kategorie) SELECT 4, 'Vögel' WHERE NOT EXISTS (SELECT 1 FROM tblKategorie WHERE ID_Kategorie=4);" &
                        "INSERT INTO tblArtengruppen (ID_Gruppe, ID_Kategorie, Gruppe, Gruppe_wiss) VALUES (1, 4, 'Drosseln', 'Turdidae');" &
                        "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Gruppe, Flag_Visible) VALUES (2001, @p0, '4.1', 'Turdus merula', 'Amsel', 4, 1, 1), (2002, @p1, '4.1', 'Erithacus rubecula', 'Rotkehlchen', 4, 1, 1)", Guid.NewGuid, Guid.NewGuid)
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            For Each Link In {eMenuConstants.cMenu_Stammdaten_Arten_Voegel, eMenuConstants.cMenu_Stammdaten_Artenbaum}
                Main.Navigator.GetType.GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main.Navigator, {New ToolStripMenuItem With {.Tag = CInt(Link)}, EventArgs.Empty})
                For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
            Next
            Answer.Start()
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Stammdaten_Artensuche_Voegel))
            Assert.Equal(2, Listed)
            Assert.Equal(2002, CType(Page.Controls.Find("Arten_Tree", True)(0), Arten_Tree).ID_Art_Selected)
            ' back in the list, the grid menu's "Im Artenbaum anzeigen" shows the selected species in the tree
            Main.Navigator.GetType.GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main.Navigator, {New ToolStripMenuItem With {.Tag = CInt(eMenuConstants.cMenu_Stammdaten_Arten_Voegel)}, EventArgs.Empty})
            Page.SelectRow(Page.GetRowIndex("2001"))
            GetType(ctlMasterData).GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Page, {New ToolStripMenuItem With {.Tag = 10084}, EventArgs.Empty})
            Assert.False(Page.IsGridVisible)
            Assert.Equal(2001, CType(Page.Controls.Find("Arten_Tree", True)(0), Arten_Tree).ID_Art_Selected)
            ' back in the list, a right click on the row header of the other species, then the grid menu's entry: the tree goes to
            ' the species of the row clicked (the row header kept the selection, the tree stayed at the Amsel)
            Main.Navigator.GetType.GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main.Navigator, {New ToolStripMenuItem With {.Tag = CInt(eMenuConstants.cMenu_Stammdaten_Arten_Voegel)}, EventArgs.Empty})
            Dim Grid = CType(Page.Controls.Find("GridGroupingEx", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Dim Rows As DataGridView = Grid.TableControl
            Dim p = Rows.PointToScreen(Rows.GetCellDisplayRectangle(-1, Page.GetRowIndex("2002"), False).Location + New Drawing.Size(5, 5))
            Using x = Process.Start(New ProcessStartInfo("xdotool", "mousemove " & p.X & " " & p.Y & " click 3") With {.UseShellExecute = False})
                While Not x.HasExited : Application.DoEvents() : Threading.Thread.Sleep(20) : End While
            End Using
            For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
            Grid.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Im Artenbaum anzeigen").PerformClick()
            Grid.ContextMenuStrip.Close()
            Assert.Equal(2002, CType(Page.Controls.Find("Arten_Tree", True)(0), Arten_Tree).ID_Art_Selected)
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
