' Drives the main window of a newly started session through its navigation paths and checks which
' module page ends up in front. Start copies the project template into a new PostgreSQL database.
' It points a temporary settings file and two registry switches at that database and returns the
' main window. SaveObservations adds the rows one observation needs and then stores observations
' through the Eingabe page. Each test calls Start first, passing Cs when it needs the database
' afterwards, then acts through menus, the navigator or private handlers reached by reflection.
' Finally closes and disposes the window.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the main window's navigation between the module pages (ShortcutBar commands, page events).</summary>
Public Class Part003NavigationTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (see Part003Tests).</summary>
    Friend Shared Function Start(Optional ByRef Cs As String = Nothing) As frmMain
        ' Eight lower-case hex characters of a new GUID give each call its own database name, and
        ' that name stays a valid unquoted PostgreSQL identifier, since it is spliced into the SQL
        ' text.
        Dim Name = "mbcs_p003n_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The new database does not exist yet, so it is created over a connection to the
        ' configured one; TEMPLATE copies the template database's schema and rows into it.
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Only the database name differs from the base connection string; Cs goes back through
        ' ByRef so callers can open their own connections to this same copy.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS keeps this step from failing when the template already holds the
            ' table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The settings file carries the connection as a provider prefix followed by the Npgsql
        ' connection string, under the key the session reads.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' Saved holds the value found for each switch, in the same order as Flags, or Nothing
            ' where none existed, so Finally can put things back as they were.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                ' Both switches are "True" only while StartSession runs.
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                ' AppPath is the temporary folder, so the session looks there for the settings
                ' file written above.
                App.Version.AppPath = Folder
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A switch that had no value before is removed again (DeleteValue with False
                    ' does not throw when it is missing); any other gets its old value back, even
                    ' when StartSession throws.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                ' The folder is deleted as soon as StartSession returns, so the session must have
                ' read its settings by then.
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Invokes a non-public instance method by name; an unknown name makes GetMethod return Nothing
    ''' and the call fails with NullReferenceException, while an exception inside the method arrives
    ''' wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Sub CallPrivate(Owner As Object, Name As String, ParamArray Args() As Object)
        Owner.GetType.GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Owner, Args)
    End Sub

    ''' <summary>Saves new observations (Laubfrosch, Erika Muster, 01.05.2024, Teich am Wald) through the Eingabe page; returns their GUIDs.</summary>
    Friend Shared Function SaveObservations(Main As frmMain, Cs As String, Count As Integer) As List(Of String)
        ' Observer and place get GUIDs chosen here so the form fields below can name the same
        ' rows; the species is named by its ID 1001 instead.
        Dim Observer = Guid.NewGuid, Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @a, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1);" &
                                           "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1);" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Observer) : cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Switches to the Eingabe page first; every observation is then created and stored through
        ' that page as a user would.
        Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Eingabe)
        Dim Page = Assert.IsType(Of ctlEingabe)(Main.Page)
        ' The Beobachtung control is looked up once and reused, because the same control serves
        ' every new record created in the loop.
        Dim B = CType(Page.Controls.Find("Beobachtung", True)(0), Beobachtung)
        Dim Result As New List(Of String)
        For i = 1 To Count
            ' Each pass starts a fresh record of the Amphibien_Reptilien category, fills species,
            ' observer, date and place, and stores it; Count 2 gives two records and two GUIDs.
            Page.Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien)
            CType(B.Controls.Find("txtArt", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = "1001"
            CType(B.Controls.Find("txtBeobachter", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = Observer.ToString
            ' This day-first text date relies on the calling tests having set the thread culture
            ' to de-DE.
            CType(B.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "01.05.2024"
            Page.Set_GUID_Ort(Place.ToString)
            Dim ErrorMsg As String = ""
            ' Store returns False and puts the reason in ErrorMsg, which becomes the assert's
            ' message.
            Assert.True(Page.Beobachtung_Store(False, ErrorMsg), ErrorMsg)
            ' After a successful store GUID_Daten holds the record just saved, so Result lists the
            ' GUIDs in saving order.
            Result.Add(Page.GUID_Daten)
        Next
        Return Result
    End Function

    ' Job: the ShortcutBar's "new observation" command for a category (Amphibien/Reptilien) shows the Eingabe page
    ' with a new record of that category.
    <Fact>
    Public Sub ShortcutBar_EingabeNewCategory_ShowsEingabeWithNewRecord()
        Dim Main = Start()
        Try
            Main.Show()
            ' The navigator's private handler gets the command only through the sender's Tag, here
            ' the Amphibien command as an Integer.
            Dim Command As New ToolStripMenuItem With {.Tag = CInt(clsEnums.eMenuConstants.cMenu_Eingabe_Amphibien)}
            CallPrivate(Main.Navigator, "Menu_Clicked", Command, EventArgs.Empty)
            Dim Page = Assert.IsType(Of ctlEingabe)(Main.Page)
            ' Both the page shown and the navigator's selection must move to Eingabe.
            Assert.Equal(ShortcutBar.eModule.Eingabe, Main.Navigator.SelectedPage)
            Dim B = CType(Page.Controls.Find("Beobachtung", True)(0), Beobachtung)
            Assert.Equal(clsEnums.eKategorie.Amphibien_Reptilien, B.ID_Kategorie)
            ' A blank GUID_Daten after trimming means the record shown is new and not stored yet.
            Assert.Equal("", Page.GUID_Daten.Trim)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: "show in map" on the Eingabe page shows the saved observation in the map (Karte); choosing it there
    ' ("show observation") goes back to the Eingabe page with that observation.
    <Fact>
    Public Sub Eingabe_ShowInMap_ShowsKarte_AndMapShowBeobachtungReturns()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE is set before SaveObservations so its typed date is read day-first; the old
        ' culture is put back in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Dim Saved = SaveObservations(Main, Cs, 2)
            ' Saved(1) is the record stored last, the one the Eingabe page still shows.
            Dim Shown = Saved(1)
            Dim Page = CType(Main.Page, ctlEingabe)

            ' The first two arguments are the longitude and latitude passed to the map; the other
            ' two are passed empty and False.
            CallPrivate(Page, "Beobachtung_ShowInMap", 13.4, 52.5, "", False)
            Dim Map = Assert.IsType(Of GMapMap)(Main.Page)
            Assert.Equal(ShortcutBar.eModule.Karte, Main.Navigator.SelectedPage)

            ' The Eingabe page stays alive behind the map and still holds the shown record;
            ' Guid.Parse makes the comparison independent of case and format.
            Assert.Equal(Guid.Parse(Shown), Guid.Parse(Page.GUID_Daten))
            ' Asks the map for the other observation, Saved(0).
            CallPrivate(Map, "Daten_Info_ShowBeobachtung", Saved(0))
            ' Going back must reuse the same page instance and load Saved(0) into it, not build a
            ' new page.
            Assert.Same(Page, Main.Page)
            Assert.Equal(ShortcutBar.eModule.Eingabe, Main.Navigator.SelectedPage)
            Assert.Equal(Guid.Parse(Saved(0)), Guid.Parse(Page.GUID_Daten))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: "search observations" of the Stammdaten page (species selected there) shows the Liste page filtered by that clause.
    <Fact>
    Public Sub Stammdaten_SearchBeobachtungen_ShowsFilteredListe()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture again, for the date that SaveObservations types.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            ' One stored observation of species 1001 gives the filter below a row to match.
            SaveObservations(Main, Cs, 1)
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Dim MasterData = Assert.IsType(Of ctlMasterData)(Main.Page)
            ' The clause is plain SQL on tblDaten, handed over as if species 1001 had been chosen
            ' in the species tree.
            CallPrivate(MasterData, "Arten_Tree_SearchBeobachtungen", "tblDaten.ID_Art IN (1001)")
            Dim Liste = Assert.IsType(Of ctlListe)(Main.Page)
            Assert.Equal(ShortcutBar.eModule.Liste, Main.Navigator.SelectedPage)
            Dim List = CType(Liste.Controls.Find("Beobachtungen_List", True)(0), Beobachtungen_List)
            ' BenutzerSQL is the mode under which the list was filtered by the handed-over clause.
            Assert.Equal(clsBeobachtungenList.eFilterModus.BenutzerSQL, List.FilterModus)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the Import and Export menus hand each format on to 005's dispatchers, which open that format's wizard.
    <Fact>
    Public Sub ImportExportMenus_OpenTheWizardOfTheFormat()
        Dim Main = Start()
        Dim Seen As New List(Of String)
        ' A WinForms Timer ticks on the UI thread even while a modal dialog runs its own message
        ' loop, so it can close each wizard that PerformClick opened and blocks on.
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    ' The last visible modal form is the newest dialog; its type
                                    ' name is recorded before it is closed.
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    ' AutoValidate is switched off so a field that fails
                                    ' validation cannot keep the form open.
                                    If f IsNot Nothing Then Seen.Add(f.GetType.Name) : f.AutoValidate = AutoValidate.Disable : f.Close()
                                End Sub
        Try
            Main.Show()
            Answer.Start()
            ' Five commands run in a fixed order, and Seen must list the wizard types in that same
            ' order.
            For Each Item In {("Export", clsEnums.eMenuConstants.cMenu_Export_DarwinCore), ("Export", clsEnums.eMenuConstants.cMenu_Export_Herausgabeassistent), ("Import", clsEnums.eMenuConstants.cMenu_Import_REST_Werbeo), ("Export", clsEnums.eMenuConstants.cMenu_Export_XLSX), ("Import", clsEnums.eMenuConstants.cMenu_Import_XLSX_VorlageBeobachtungen)}
                ' Menus are matched by their visible text and items by Name, which must equal the
                ' enum member's name.
                Dim Menu = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).First(Function(m) m.Text = Item.Item1)
                Menu.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = Item.Item2.ToString).PerformClick()
            Next
            ' For the XLSX export the wizard found is of type frmAssiExportShape.
            Assert.Equal({"frmAssiExportDarwinCore", "frmAssiHerausgabe", "frmAssiImportWerbeo", "frmAssiExportShape", "frmAssiImportXLSX"}, Seen)
            ' IsBusy being False after all five dialogs shows no command left the application
            ' marked busy.
            Assert.False(Main.Application.IsBusy)
        Finally
            Answer.Stop()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the Export menu hands the whole database's observations to the engine the wizard was finished for.
    <Fact>
    Public Sub ExportMenu_WholeDatabase_ExportsItsObservations()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        ' A unique file in the temp folder, removed in Finally.
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "menu_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Dim Finish As New Timer With {.Interval = 200}
        AddHandler Finish.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    ' Ticks that come before any dialog is open do nothing.
                                    If f Is Nothing Then Exit Sub
                                    ' A modal form without the file field is the message shown
                                    ' after the export; it is closed and the timer keeps running.
                                    If f.Controls.Find("txtShapeFile", True).Length = 0 Then f.Close() : Exit Sub   ' "Der Export wurde abgeschlossen."
                                    ' Casting to Object makes the Value assignment late bound, so
                                    ' it works for whatever editor type the field is.
                                    CType(f.Controls.Find("txtShapeFile", True)(0), Object).Value = File
                                    CType(f.Controls.Find("optDataBase", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True   ' "Gesamte Datenbank" (the default, the Liste page's filter, is not open)
                                    ' Setting DialogResult on a modal form closes it with OK, and
                                    ' the export then runs.
                                    f.DialogResult = DialogResult.OK
                                End Sub
        Try
            Main.Show()
            SaveObservations(Main, Cs, 2)
            Finish.Start()
            Dim Menu = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).First(Function(m) m.Text = "Export")
            Menu.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = clsEnums.eMenuConstants.cMenu_Export_XLSX.ToString).PerformClick()
            ' Stopped once the command has returned; Finally stops it again when an assert or the
            ' export fails.
            Finish.Stop()
            Using Doc = DocumentFormat.OpenXml.Packaging.SpreadsheetDocument.Open(File, False)
                ' Two observations were saved, and the first worksheet must hold three rows in
                ' all.
                Assert.Equal(3, Doc.WorkbookPart.WorksheetParts.First.Worksheet.Descendants(Of DocumentFormat.OpenXml.Spreadsheet.Row).Count)
            End Using
        Finally
            Finish.Stop()
            Main.Dispose()
            IO.File.Delete(File)
        End Try
    End Sub

    ' Job: a Stammdaten link of the navigator (Beobachter) switches the master data page already shown to that table.
    <Fact>
    Public Sub ShortcutBar_StammdatenLink_ShowsItsTable()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The observer row is inserted directly, with both flags given, before the master
                ' data page opens, so the table switch below has a row to load.
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 0, 1)", c)
                    cmd.Parameters.AddWithValue("b", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            End Using
            ' The master data page is shown first, because the link must switch this page rather
            ' than open another.
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            ' The Beobachter link reaches the handler the same way, with its command number in the
            ' Tag.
            Dim Link As New ToolStripMenuItem With {.Tag = CInt(clsEnums.eMenuConstants.cMenu_Stammdaten_Beobachter)}
            CallPrivate(Main.Navigator, "Menu_Clicked", Link, EventArgs.Empty)
            Assert.Same(Page, Main.Page)
            Assert.Equal(clsEnums.eMasterData.Beobachter, Page.Type)
            Assert.Equal("tblBeobachter", Page.DataTableName)
            ' The row is read through the column caption shown on the page.
            Assert.Equal("Erika Muster", Page.Values("Beobachter/Bestimmer/Behörde"))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
