' Drives the running main window through its ribbon commands on a fresh database, then checks the
' rows, page state and files each command leaves behind. Run wraps every test: it starts the
' program through Part003NavigationTests.Start, which yields the connection string, switches the
' thread to German culture and keeps a timer closing message boxes and handing other visible forms
' to an optional handler while the job runs. Execute and Scalar open one short-lived Npgsql
' connection per call and bind their arguments as @p0, @p1 and so on. Each job therefore seeds
' rows with Execute, runs commands and reads results with Scalar.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports P005 = NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 003: the ribbon tabs of FFH-Monitoring, Monitoring Wolf, Referenzlistenpflege and Import Bewegungsdaten,
''' whose commands run the pages' jobs.</summary>
Public Class Part003RibbonMonitoringTests

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Binds its arguments like Execute but returns the first column of the first row, or Nothing
    ''' when the query yields no row, as ExecuteScalar does. The callers convert the result with
    ''' CLng or CStr.
    ''' </summary>
    Private Shared Function Scalar(Cs As String, Sql As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Runs Job on a program started on a new database, with the culture de-DE and a timer that hands each open
    ''' form to Answer (message boxes are closed); closes the program afterwards.</summary>
    Private Shared Sub Run(Job As Action(Of frmMain, String), Optional Answer As Action(Of Form) = Nothing)
        ' The caller's culture is saved so the Finally block can restore it. With de-DE, values
        ' parsed from text during the job follow German formats.
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ' Cs starts empty and is handed to Part003NavigationTests.Start before the job uses it as
        ' the database connection string.
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        ' A Windows Forms timer ticks on the UI thread, also inside the message loop of a modal
        ' dialog that a ribbon command opens. That is how a dialog gets answered while
        ' RunRibbonCommand is still blocked.
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   ' The list is copied with ToList because closing a form changes
                                   ' Application.OpenForms during the loop. The main window and
                                   ' hidden forms are skipped.
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot Main AndAlso x.Visible).ToList()
                                       ' Forms whose type is nested in MessageBox are closed
                                       ' without a choice. Every other form goes to Answer on each
                                       ' tick while it stays visible, so Answer must guard itself
                                       ' against acting twice on the same dialog.
                                       If f.GetType().DeclaringType Is GetType(MessageBox) Then f.Close() Else If Answer IsNot Nothing Then Answer(f)
                                   Next
                               End Sub
            Try
                ' The timer starts before Show and the job, so a dialog opened by the very first
                ' command is already handled.
                t.Start()
                Main.Show()
                Job(Main, Cs)
            Finally
                ' Stopping the timer first keeps it from handing forms to Answer while the window
                ' closes. The culture is restored even when an assertion in the job failed.
                t.Stop()
                Threading.Thread.CurrentThread.CurrentCulture = Culture
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: on the FFH-Monitoring tab, the species mode and the store command write the value typed into the assessment of a
    ' species at its survey area; opening the site sets the federal state from its BfN code.
    <Fact>
    Public Sub FFHMonitoring_StoreCommand_StoresAssessment()
        ' Seeds a species with a BfN code, one assessment criterion flagged for Sachsen with the
        ' integer type without rating, a survey area tied to the species, and the area's place
        ' type. @p0 is the species GUID. @p1 is the area GUID UG, which is used by two inserts.
        Run(Sub(Main, Cs)
                Dim UG = Guid.NewGuid
                Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code) VALUES (3001, @p0, '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355');" &
                        "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, Flag_" & CInt(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen) & ") VALUES (1, 3001, 5, 'Anzahl Reviere', " & CInt(eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 1);" &
                        "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES (@p1, 1, 'Muldeaue', 0, 0, 0, 1, 3001, 'DE-4640-SN-301', 1);" &
                        "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@p1, 12)", Guid.NewGuid, UG)
                ' Starting from the federal state Deutschland lets the check after LoadFFHData see
                ' the state change to Sachsen.
                Main.Application.User.FFHMonitoring = True
                Main.Application.System.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_FFHMonitoring)
                Dim Page = Assert.IsType(Of ctlFFHMonitoring)(Main.Page)
                ' Exactly one visible ribbon page is expected; Single fails if the module shows
                ' none or several.
                Assert.Equal("FFH-Monitoring", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
                ' Each command is checked through the Boolean that RunRibbonCommand returns. Here
                ' the species mode must switch MonitoringType to Arten before the data are loaded.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Monitoring_Modus_Arten))
                Assert.Equal(ctlFFHMonitoring.eMonitoringType.Arten, Page.MonitoringType)

                ' Loads species 3001 at area UG for the year 2020, with 0 as the second argument.
                ' The year has to match the Jahr that the final query reads.
                Page.LoadFFHData(3001, 0, UG.ToString, 2020)
                Assert.Equal(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen, Main.Application.System.Bundesland)
                ' Find with True searches nested controls, so the grid is looked up inside the
                ' child FFHMonitoringArten. (0) takes the first match and throws if there is none.
                Dim Grid = CType(Page.Controls.Find("FFHMonitoringArten", True)(0).Controls.Find("DataGrid_Bewertungen", True)(0), DataGridView)
                ' Single picks the row of criterion 1 and fails if that row is missing or appears
                ' twice.
                Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ID_KBS").Value) = 1)
                Row.Cells("Wert_Grid").Value = "7"
                Grid.CurrentCell = Row.Cells("Kriterium")
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Monitoring_SaveAll))
                ' The text "7" typed into Wert_Grid is expected back as the integer 7 in
                ' Wert_Long, in the row keyed by criterion, species, year and area.
                Assert.Equal(7L, CLng(Scalar(Cs, "SELECT Wert_Long FROM tblFFHBewertung WHERE ID_KBS=1 AND ID_Art=3001 AND Jahr=2020 AND GUID_Ort=@p0", UG)))
            End Sub)
    End Sub

    ' Job: on the Monitoring Wolf tab, the monitoring type command sets (and checks) the type the page works on, the
    ' new-observation command of a type starts a new record of it and the cancel command drops it again.
    <Fact>
    Public Sub MonitoringWolf_TypeNewAndCancelCommands()
        ' Uses the program's defaults with no seeded rows and no Answer, so the timer only closes
        ' message boxes.
        Run(Sub(Main, Cs)
                Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_MonitoringWolf)
                Dim Page = Assert.IsType(Of ctlMonitoring)(Main.Page)
                ' The second Assert argument names the step that failed.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_MonitoringWolf_MonitoringTyp_Losung), "Typ")
                Assert.Equal(eAddInType.Wolf_Losung, Page.ID_AddIn)
                ' The type button is a BarButtonItem whose Down state has to follow the chosen
                ' type, so choosing the type must also press the button.
                Assert.True(CType(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_MonitoringWolf_MonitoringTyp_Losung), DevExpress.XtraBars.BarButtonItem).Down, "Down")

                ' The add command of the Losung type starts a new record (Beobachtung_IsNew) and
                ' leaves the page on that type.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_MonitoringWolf_AddBeobachtung_Losung), "Add")
                Assert.True(Page.Beobachtung_IsNew, "IsNew")
                Assert.Equal(eAddInType.Wolf_Losung, Page.ID_AddIn)
                ' Cancel_New must clear Beobachtung_IsNew, leaving no unsaved new record on the
                ' page.
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_MonitoringWolf_Cancel_New), "Cancel")
                Assert.False(Page.Beobachtung_IsNew)
            End Sub)
    End Sub

    ''' <summary>Points the reference service proxy (002 My.Settings) at the local stand-in (as Part003ReferenzTests).</summary>
    Private Shared Sub SetServiceUrl(Url As String)
        ' The settings class is looked up by name in the assembly of clsApplication, because the
        ' generated My.MySettings class is Friend to that assembly. Default returns its shared
        ' instance.
        Dim t = GetType(clsApplication).Assembly.GetType("NORNERIO.MultiBaseCS.BaseClasses.My.MySettings")
        Dim Settings = t.GetProperty("Default").GetValue(Nothing)
        ' Item is the String-indexed property, so the setting key goes in as the index argument.
        ' Nothing in this file writes the old value back.
        t.GetProperty("Item", New Type() {GetType(String)}).SetValue(Settings, Url, New Object() {"AK_MultiBaseCS_BaseClasses_MBCS_Referenz_MBCS_Referenz"})
    End Sub

    ' Job: the project database, named as its own reference database, gets a new species through the Referenzlistenpflege
    ' tab: the species view's "new entry" command opens the add-taxon dialog under the chosen group, and its species is
    ' stored in tblArten (the program's route that brings species into a project database) with the species type 140,
    ' which the Eingabe species list takes.
    <Fact>
    Public Sub Referenzpflege_NewEntryCommand_AddsSpeciesToProjectDatabase()
        ' Answered makes the handler act once, since the timer calls it on every tick while the
        ' dialog is visible. Only the first visible frmReferenzAddArt is filled and confirmed.
        Dim Answered = False
        Dim AnswerDialog = Sub(f As Form)
                               If Answered OrElse Not TypeOf f Is NORNERIO.MultiBaseCS.Forms.Referenz.frmReferenzAddArt Then Exit Sub
                               Answered = True
                               ' Each name field is found by name anywhere in the dialog and cast
                               ' to the Eingabe control, and both values are set before OK is
                               ' clicked.
                               CType(f.Controls.Find("txtArtWissenschaftlich", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "Turdus philomelos"
                               CType(f.Controls.Find("txtArtDeutsch", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "Singdrossel"
                               CType(f.Controls.Find("cmdOK", True)(0), ComponentFactory.Krypton.Toolkit.KryptonButton).PerformClick()
                           End Sub
        ' The server is started and given an admin user before SetServiceUrl and Run, so the
        ' program meets a running service from its first call. Using disposes the server after the
        ' job.
        Using Server As New ReferenzServiceStandIn.ReferenzServer
            Server.Start()
            Server.AddUser("ref-admin", New ReferenzServiceStandIn.ReferenzServer.UserRights With {.IsAdmin = True})
            SetServiceUrl(Server.ServiceUrl)
            Run(Sub(Main, Cs)
                    Dim App = Main.Application
                    Try
                        ' Creates an empty MultiBaseCS_Referenz table before the page opens, then
                        ' seeds category 4, group 1, species type 140 and one existing species in
                        ' that group. The existing species' tree node later leads to the group.
                        Execute(Cs, "CREATE TABLE MultiBaseCS_Referenz (ID INT); INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel');" &
                                "INSERT INTO tblArtengruppen (ID_Gruppe, Gruppe, Gruppe_wiss) VALUES (1, 'Drosseln', 'Turdidae');" &
                                "INSERT INTO tblArtenTyp (ID_ArtenTyp, ID_Sort, ArtenTyp, Beschreibung) VALUES (140, 140, 'Art', 'Art');" &
                                "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Gruppe, Flag_Visible) VALUES (2001, @p0, '4.1', 'Turdus merula', 'Amsel', 4, 1, 1)", Guid.NewGuid)
                        ' The reference connection string points at the same database, prefixed
                        ' with a provider part. Reference edits therefore land in the tables that
                        ' the final query reads.
                        App.Optionen.RefListPflege.UseConnectionStringDataBase = True
                        App.Optionen.RefListPflege.ConnectionStringReferenz = "Provider=NPGSQL;" & Cs
                        ' The token equals the user name registered on the server. Finally clears
                        ' it even when an assertion fails.
                        App.AuthServer_AccessToken = "ref-admin"
                        Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Referenzpflege)
                        Dim Page = Assert.IsType(Of ctlReferenzEditor)(Main.Page)
                        Assert.True(Page.IsReferenzDB)
                        Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Referenzpflege_Modus_Arten))
                        Dim Arten = CType(Page.Controls.Find("ctlReferenzEditArten", True)(0), ctlReferenzEditArten)
                        ' GotoArt selects the existing species 2001 in the tree, so the parent of
                        ' the selected node is its group.
                        Arten.GotoArt("", 2001)
                        Dim Tree = CType(Arten.Controls.Find("trvArten", True)(0), TreeView)
                        Tree.SelectedNode = Tree.SelectedNode.Parent ' the group Drosseln

                        ' The command opens frmReferenzAddArt modally, and the timer's
                        ' AnswerDialog fills and confirms it. The command returns only after that
                        ' dialog has closed, so Answered is already set.
                        Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Stammdaten_EintragNeu))
                        Assert.True(Answered)
                        ' The new species is expected with a negative ID_Art and with the seeded
                        ' group 1, category 4 and species type 140.
                        Assert.Equal("Singdrossel", CStr(Scalar(Cs, "SELECT Art_Deutsch FROM tblArten WHERE Art_Wissenschaftlich='Turdus philomelos' AND ID_Art < 0 AND ID_Gruppe=1 AND ID_Kategorie=4 AND ID_ArtenTyp=140")))
                    Finally
                        App.AuthServer_AccessToken = ""
                    End Try
                End Sub, AnswerDialog)
        End Using
    End Sub

    ' Job: the Import Bewegungsdaten page (reached from the navigator) shows its unchecked folder and checks the selected
    ' ringing file through the tab's check command: the file passes and moves to the checked folder with its checksum.
    <Fact>
    Public Sub ImportBewegungsdaten_CheckFilesCommand_ChecksFileOfFolder()
        ' A temporary folder named from eight hex digits of a new GUID keeps runs apart. Finally
        ' deletes it with all contents.
        Dim Basis = IO.Path.Combine(IO.Path.GetTempPath, "p003rm_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Run(Sub(Main, Cs)
                Dim App = Main.Application
                ' The import base folder is a system setting, so the old value is saved and
                ' written back in Finally.
                Dim SavedBasis = App.System.BirdBase_BasisFolder_Importe
                Try
                    ' Seeds the records whose codes appear in the ringing line: a species with the
                    ' short code TURMER, the place Teich with WGS84 coordinates and place type 28,
                    ' a region with Euring code 1234 mapped to that place, and a ringer with code
                    ' AB12. @p1 and @p2 are each used by several inserts.
                    Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, Art_Kuerzel_BirdBase) VALUES (2001, @p0, '4.0.0.2001', 'Turdus merula', 'Amsel', 4, 'TURMER');" &
                            "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p1, 7, 'Teich', 0, 0, 0, 1, 8.5, 52.1666667);" &
                            "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@p1, 28);" &
                            "INSERT INTO tblRegionen (GUID_Region, GUID_Parent, Region, Euring, ID_Regiontyp, Flag_Valid, Flag_Visible, Flag_Deleted) VALUES (@p2, @p2, 'Kreis', '1234', 5, 1, 1, 0);" &
                            "INSERT INTO tblGeometrieRegionMapping (GUID_GeometrieRegionMapping, GUID_Ort, GUID_Region) VALUES (@p3, @p1, @p2);" &
                            "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Code_Beringer, ID_Personentyp, Flag_Deleted, Flag_Visible) VALUES (@p4, 'Beringer', 'AB12', 4, 0, 1)",
                            Guid.NewGuid, Guid.NewGuid, Guid.NewGuid, Guid.NewGuid, Guid.NewGuid)
                    ' A ringing line of the ringers' program (BeriHidd SDF), as Part005ImportBirdBaseTests writes it.
                    Dim Line = "DEW" & "000912345" & " " & "TURMER " & "M" & Space(4) & " " & Space(17) & Space(4) & Space(4) & "0105" & Space(2) & Space(4) &
                               "1234" & "Teich".PadRight(22) & "00" & Space(2) & "521000N0083000E" & "3" & Space(60) & Space(8) & "2024" & "AB12"
                    ' The file goes into the folder ungeprüft under the base folder, ending with
                    ' CRLF. The check is expected to move it to geprüft.
                    IO.Directory.CreateDirectory(IO.Path.Combine(Basis, "ungeprüft"))
                    IO.File.WriteAllText(IO.Path.Combine(Basis, "ungeprüft", "BAB12001.sdf"), Line & vbCrLf)
                    App.System.BirdBase_BasisFolder_Importe = Basis
                    App.User.GUID_User = Guid.NewGuid.ToString
                    ' The page is opened through the navigator's ShowModule rather than a menu
                    ' click.
                    Main.ShowModule(ShortcutBar.eModule.ImportBirdBase)
                    Dim Page = Assert.IsType(Of P005.ctlImportBirdBase)(Main.Page)
                    Assert.Equal("Import Bewegungsdaten", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)

                    ' Listing the unchecked folder must show the single file as one row.
                    Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Import_BirdBase_Folders_Files_Unchecked))
                    Assert.Equal(1, Page.NumRows)
                    ' Every record is selected, so the check command works on the one file.
                    For Each r In Page.GridGroupingControl.Table.Records : r.SetSelected(True) : Next
                    Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Import_BirdBase_CheckFiles))
                    ' The failure message lists every file under the base folder, which shows
                    ' where the file went if the checksum is missing.
                    Assert.True(IO.File.Exists(IO.Path.Combine(Basis, "geprüft", "BAB12001.checksum")), String.Join(vbLf, IO.Directory.GetFiles(Basis, "*", IO.SearchOption.AllDirectories)))
                    ' After the check, the unchecked list is empty and the checked-OK list shows
                    ' the file as one row. The check command is then disabled on the ribbon.
                    Assert.Equal(0, Page.NumRows)
                    Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Import_BirdBase_Folders_Files_Checked_OK))
                    Assert.Equal(1, Page.NumRows)
                    Assert.False(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_Import_BirdBase_CheckFiles).Enabled)
                Finally
                    ' The setting is restored and the whole folder tree deleted even when an
                    ' assertion failed.
                    App.System.BirdBase_BasisFolder_Importe = SavedBasis
                    If IO.Directory.Exists(Basis) Then IO.Directory.Delete(Basis, True)
                End Try
            End Sub)
    End Sub

End Class
