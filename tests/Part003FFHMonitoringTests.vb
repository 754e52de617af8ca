' These tests run the FFH monitoring parts of the program end to end against a PostgreSQL database
' made for each test from the project template. Each test calls Start to get a running main window
' and seeds rows with SQL, using AddSurveyArea for the species case and inline inserts for the
' habitat case. It then either shows a dialog directly or opens the module through OpenModule and
' reaches the nonpublic child controls through Member. Last, it checks rows in the database or in
' the analysis grid. Every test closes and disposes the main window in its Finally block.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the FFH monitoring module (ctlFFHMonitoring) and its dialogs.</summary>
Public Class Part003FFHMonitoringTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (see Part003Tests).</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        ' The "N" format gives 32 hex digits without hyphens, and the first 8 are enough to keep
        ' repeated or parallel runs apart. The resulting name has only lowercase letters, digits
        ' and underscores, so it can be concatenated into CREATE DATABASE as an unquoted
        ' identifier.
        Dim Name = "mbcs_p003ffh_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The connection uses the base connection string rather than the new database, because
        ' CREATE DATABASE has to run while connected to another database. TEMPLATE copies the
        ' template's tables and rows into the new database.
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Only the Database part of the connection string changes, so the session and all later
        ' seeding and queries use the same server and credentials on the fresh copy.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS makes this a no-op when the template already has a table of this name,
            ' and it creates the table otherwise.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' This temporary folder becomes the application path below, and the admin ini written into
        ' it carries the connection string behind the provider prefix.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        ' The current values of both flags are saved before they are overwritten, so that the
        ' Finally block can restore each one exactly as it was.
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        ' CreateSubKey opens the key for writing and creates it if it is absent. Writing under
        ' LocalMachine needs administrative rights.
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                ' The Return happens inside the Try block, so the Finally block runs as soon as
                ' StartSession hands back the window. The flags and the ini folder are therefore
                ' in place only while the session starts.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A flag that did not exist before is deleted again, and passing False means
                    ' no exception is thrown if it is already gone. A flag that did exist gets its
                    ' old value back.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                ' The folder is deleted recursively, and this also happens when StartSession
                ' throws.
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: the FFH observation dialog (frmAddFFHBeobachtung) records an observation of the monitored species at the
    ' survey site, dated and with the observer, under the FFH monitoring origin.
    <Fact>
    Public Sub AddFFHBeobachtung_Ok_StoresObservationAtSite()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        ' The observer GUID is inserted next as a visible observer, so the dialog can find the
        ' GUID_Beobachter it is handed.
        Dim Place = AddSurveyArea(Cs), Observer = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1)", c)
                cmd.Parameters.AddWithValue("b", Observer)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' CurrentCulture belongs to the thread, so it is saved here and restored in Finally;
        ' otherwise it would leak into later tests on the same thread.
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the masked text "01.05.2024" reads as day.month.year, which gives 1 May
        ' 2024, the date the row check below expects.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ' Frm is declared outside the Try block so that Finally can dispose it even if the
        ' constructor or an assert fails.
        Dim Frm As frmAddFFHBeobachtung = Nothing
        Try
            ' Species 1001 and the site GUID are the rows seeded by AddSurveyArea. The origin GUID
            ' string is passed through unchanged.
            Frm = New frmAddFFHBeobachtung(Main.Application) With {.ID_Art = 1001, .GUID_Ort = Place.ToString, .UseOnlyCoordinates = False,
                .GUID_Datenbankherkunft = "{D794C535-0683-41AC-9D8B-5CB0D41686B0}", .GUID_Beobachter = Observer.ToString}
            Frm.Show()
            ' DoEvents lets the messages queued by Show be processed, so the form's load-time
            ' setup has run before the asserts below.
            Application.DoEvents()
            ' Category 1 is the ID_Kategorie stored for species 1001 in AddSurveyArea, so the
            ' dialog took it from the species row.
            Assert.Equal(1, Frm.ID_Kategorie)
            ' Controls.Find with True also searches nested containers, and index 0 takes the first
            ' match.
            CType(Frm.Controls.Find("txtDatum", True)(0), ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox).Text = "01.05.2024"
            ' PerformClick goes through the button's Click path, just like a user click would. An
            ' OK DialogResult afterwards means the input was accepted.
            CType(Frm.Controls.Find("cmdOK", True)(0), ComponentFactory.Krypton.Toolkit.KryptonButton).PerformClick()
            Assert.Equal(DialogResult.OK, Frm.DialogResult)

            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The row is found by site. The first Read must succeed and the last must fail, so
                ' exactly one observation was written for the site.
                Using cmd As New NpgsqlCommand("SELECT ID_Art, GUID_Beobachter, Datum FROM tblDaten WHERE GUID_Ort = @o", c)
                    cmd.Parameters.AddWithValue("o", Place)
                    Using r = cmd.ExecuteReader()
                        Assert.True(r.Read())
                        Assert.Equal(1001, CInt(r(0)))
                        Assert.Equal(Observer, Guid.Parse(r(1).ToString))
                        ' .Date drops any time part that was stored with the observation date.
                        Assert.Equal(New Date(2024, 5, 1), CDate(r(2)).Date)
                        Assert.False(r.Read())
                    End Using
                End Using
            End Using
        Finally
            ' The culture is restored before disposing, and the main window is closed last because
            ' the dialog was built on its Application.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            If Frm IsNot Nothing Then Frm.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>A monitored species (Kammmolch, 1001) with one FFH survey area of the 2019-2024 period, as the program keeps them.</summary>
    Private Shared Function AddSurveyArea(Cs As String) As Guid
        ' The three inserts run as one command and share the @o parameter. They create species
        ' 1001, a geometry row tied to that species through ID_Art_FFH_BfN with the site code
        ' 'DE1234-301', and a place-type row for the same GUID.
        Dim Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @a, '1.0.0.1001', 'Triturus cristatus', 'Kammmolch', 1);" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES (@o, 1, 'Kammmolch-Gewässer', 0, 0, 0, 1, 1001, 'DE1234-301', 1);" &
                                           "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, 12)", c)
                ' GUID_Art gets a fresh GUID that the tests never read again.
                cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The site GUID is returned so the callers can load the site or look up its data rows.
        Return Place
    End Function

    ''' <summary>Opens the FFH monitoring module from the main window's module selection.</summary>
    Private Shared Function OpenModule(Main As frmMain) As ctlFFHMonitoring
        ' The window is shown first so its menu strip and module page are live before the click.
        Main.Show()
        ' The search looks at only one level of drop-down items under each top-level item. Cast
        ' throws if a top-level item is not a ToolStripMenuItem, and First throws if no item has
        ' the enum name, so either case fails the test.
        Dim Item = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
                         First(Function(m) m.Name = clsEnums.eMenuConstants.cMenu_Modulauswahl_FFHMonitoring.ToString)
        Item.PerformClick()
        ' IsType checks the exact type and returns the page already typed for the caller.
        Return Assert.IsType(Of ctlFFHMonitoring)(Main.Page)
    End Function

    ''' <summary>
    ''' This reads a nonpublic instance property by reflection, which is how Visual Basic exposes
    ''' WithEvents designer fields. If no property has that name, GetProperty returns Nothing and
    ''' the GetValue call throws.
    ''' </summary>
    Private Shared Function Member(Of T)(Obj As Object, Name As String) As T
        Return CType(Obj.GetType.GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Obj), T)
    End Function

    ' Job: the FFH monitoring module opens from the main window's module selection; a species' assessment at a
    ' survey area (as the summary and the analyses open it) shows that species and site on the page.
    <Fact>
    Public Sub FFHMonitoringModule_LoadFFHData_ShowsSpeciesAndSurveyArea()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Place = AddSurveyArea(Cs)
        Try
            Dim Page = OpenModule(Main)
            Assert.True(Page.Visible)
            ' The navigator and the page's default sub-page are checked before any data is loaded.
            Assert.Equal(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.FFHMonitoring, Main.Navigator.SelectedPage)
            Assert.Equal(ctlFFHMonitoringArten.ePages_FFHMonitoring.Bewertungen, Page.SelectedPage)

            ' The arguments are species 1001, habitat type 0, the site and year 2020. A nonzero
            ' species with a zero habitat type gives the species view here, while the habitat test
            ' passes 0 and 3150 and gets the LRT view.
            Page.LoadFFHData(1001, 0, Place.ToString, 2020)
            Assert.Equal(ctlFFHMonitoring.eMonitoringType.Arten, Page.MonitoringType)
            ' The header joins the scientific and the German name from tblArten with " / ".
            Assert.Equal("Triturus cristatus / Kammmolch", Page.HeaderText())
            ' The additional header is the site name followed by its ID_Ort_FFH_BfN code in
            ' parentheses.
            Assert.Equal("Kammmolch-Gewässer (DE1234-301)", Page.HeaderAdditionalText())
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the analysis "Anzahl UG Flächen" of the module's Auswertung page lists the species' survey areas by
    ' conservation status (an area without ratings counts as "Ohne Angabe").
    <Fact>
    Public Sub FFHMonitoringModule_AnalysisAnzahlUG_ListsSurveyAreaByRating()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        AddSurveyArea(Cs)
        Try
            ' Member is used twice in a row: first to get the species control from the module
            ' page, then further down to get the analysis control from it.
            Dim Arten = Member(Of ctlFFHMonitoringArten)(OpenModule(Main), "FFHMonitoringArten")
            ' The analysis page is selected before the analysis control is used, as a user would
            ' do it.
            Arten.SelectedPage = ctlFFHMonitoringArten.ePages_FFHMonitoring.Auswertungen
            Dim Analysis = Member(Of ctlFFHAnalysis)(Arten, "CtlFFHAnalysis")
            With Analysis
                .ID_Art = 1001
                .Jahr = 2020
                .Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Uninitialized
                ' "Ohne Angabe" is in the rating list, so the seeded area, which has no ratings,
                ' has a group it can be counted in.
                .Ratings = New List(Of String) From {"A", "B", "C", "Ohne Angabe"}
                .BioGeoReg = New List(Of String) From {"atlantisch", "kontinental", "alpin"}
                .DoTool_Anzahl_UG_Flaechen()
            End With
            ' The grid's DataSource is read as a DataTable, and the first column of each row is
            ' taken as its text.
            Dim Result = CType(Member(Of Object)(Analysis, "GridControl").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList
            Assert.Contains("Erhaltungszustand: Ohne Angabe", Result)
            ' Areas are listed by name with a " - " prefix under their status heading.
            Assert.Contains(" - Kammmolch-Gewässer", Result)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: two survey areas of the species that share a name and a conservation status are both counted by
    ' "Anzahl UG Flächen"; the name is listed once instead of the analysis failing.
    <Fact>
    Public Sub FFHMonitoringModule_AnalysisAnzahlUG_SameNameTwice_CountsBoth()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        AddSurveyArea(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The second area has the same name, species and flags as the first, but its own
            ' ID_Ort and its own code 'DE1234-302'.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES (@o, 2, 'Kammmolch-Gewässer', 0, 0, 0, 1, 1001, 'DE1234-302', 1);" &
                                           "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, 12)", c)
                cmd.Parameters.AddWithValue("o", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Dim Arten = Member(Of ctlFFHMonitoringArten)(OpenModule(Main), "FFHMonitoringArten")
            Arten.SelectedPage = ctlFFHMonitoringArten.ePages_FFHMonitoring.Auswertungen
            Dim Analysis = Member(Of ctlFFHAnalysis)(Arten, "CtlFFHAnalysis")
            With Analysis
                .ID_Art = 1001
                .Jahr = 2020
                .Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Uninitialized
                .Ratings = New List(Of String) From {"A", "B", "C", "Ohne Angabe"}
                .BioGeoReg = New List(Of String) From {"atlantisch", "kontinental", "alpin"}
                .DoTool_Anzahl_UG_Flaechen()
            End With
            Dim Result = CType(Member(Of Object)(Analysis, "GridControl").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList
            ' "2 von 2" shows that both areas are counted, even though they share a name.
            Assert.Contains(Result, Function(r) r.StartsWith("Anzahl der Untersuchungsgebiete: 2 von 2"))
            ' The name is listed exactly once, even though two areas carry it.
            Assert.Single(Result.Where(Function(r) r = " - Kammmolch-Gewässer"))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a habitat type's assessment at a survey area opens on the module's habitat (LRT) view, which shows the
    ' habitat type and the site.
    <Fact>
    Public Sub FFHMonitoringModule_LoadFFHDataLRT_ShowsHabitatTypeAndSurveyArea()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The habitat type 3150 is seeded, and the site is tied to it through ID_LRT_FFH_BfN
            ' instead of a species ID.
            Using cmd As New NpgsqlCommand("INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (3150, 'Natürliche eutrophe Seen', '3150');" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_LRT_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES (@o, 1, 'Großer See', 0, 0, 0, 1, 3150, 'DE2345-302', 1);" &
                                           "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, 12)", c)
                cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Dim Page = OpenModule(Main)
            ' A zero species with habitat type 3150 selects the LRT monitoring type.
            Page.LoadFFHData(0, 3150, Place.ToString, 2020)
            Assert.Equal(ctlFFHMonitoring.eMonitoringType.LRT, Page.MonitoringType)
            ' The habitat child control is reached through Member, and it must be the visible one.
            Assert.True(Member(Of ctlFFHMonitoringLRT)(Page, "FFHMonitoringLRT").Visible)
            Assert.Equal("Natürliche eutrophe Seen", Page.HeaderText())
            Assert.Equal("Großer See (DE2345-302)", Page.HeaderAdditionalText())
            ' The type is kept in the user settings: back to the species view for the next start.
            Page.MonitoringType = ctlFFHMonitoring.eMonitoringType.Arten
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the habitat Sankey analysis over years of a single period draws nothing, and the analysis run next on the
    ' habitat Auswertung page ("Anzahl UG Flächen") still lists the survey area.
    <Fact>
    Public Sub FFHMonitoringModule_LRTSankeyOnePeriod_NextAnalysisStillRuns()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (3150, 'Natürliche eutrophe Seen', '3150');" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_LRT_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES (@o, 1, 'Großer See', 0, 0, 0, 1, 3150, 'DE2345-302', 1);" &
                                           "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, 12)", c)
                cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Dim Page = OpenModule(Main)
            ' Loading the habitat assessment first makes the LRT view the active one before its
            ' analysis page is used.
            Page.LoadFFHData(0, 3150, Place.ToString, 2020)
            Dim Lrt = Member(Of ctlFFHMonitoringLRT)(Page, "FFHMonitoringLRT")
            Lrt.SelectedPage = ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Auswertungen
            Dim Analysis = Member(Of ctlFFHAnalysisLRT)(Lrt, "CtlFFHAnalysisLRT")
            ' StartJahr and EndJahr are both 2020, so the Sankey analysis gets years from a single
            ' period. Nothing about its output is asserted; the test only needs it to run without
            ' throwing.
            With Analysis
                .ID_LRT = 3150
                .Jahr = 2020
                .StartJahr = 2020
                .EndJahr = 2020
                .Orte = New List(Of String) From {Place.ToString}
                .DoTool_Sankey()
                ' Bundesland, ratings and regions are set only after the Sankey run. The count
                ' analysis then runs on the same control, so it starts from whatever state the
                ' Sankey analysis left behind.
                .Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Uninitialized
                .Ratings = New List(Of String) From {"A", "B", "C", "Ohne Angabe"}
                .BioGeoReg = New List(Of String) From {"atlantisch", "kontinental", "alpin"}
                .DoTool_Anzahl_UG_Flaechen()
            End With
            Dim Result = CType(Member(Of Object)(Analysis, "GridControl").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList
            ' The site still appears in the count result, so the Sankey run did not break the next
            ' analysis.
            Assert.Contains(" - Großer See", Result)
            ' The type is reset here as in the habitat view test, so the next start opens the
            ' species view.
            Page.MonitoringType = ctlFFHMonitoring.eMonitoringType.Arten
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
