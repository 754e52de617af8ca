' Drives the observation entry page ctlEingabe in a fully started main window, with each test on
' its own fresh PostgreSQL database. Start creates that database from the template and writes an
' admin ini naming it into a temporary program folder. It sets two registry flags so
' clsStart.StartSession opens frmMain without interactive dialogs, then restores the flags. Tests
' insert species, observers, places or user fields with Npgsql. They fill page controls found by
' name, save through page methods or ribbon commands, and check tblDaten or tblDetails by direct
' SQL. Tests that type dates switch the thread culture to de-DE and restore it in Finally.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the observation entry module (ctlEingabe) of the main window.</summary>
Public Class Part003EingabeTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (see Part003Tests).</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        ' The random eight-character suffix keeps each test's database apart from the others.
        Dim Name = "mbcs_p003e_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Cs is returned ByRef, so callers can reach the same database with direct SQL.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The folder is named after the database and serves as the program path. Its ini names the
        ' connection in [Default], with the Provider=NPGSQL prefix the program expects.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        ' Both flags are written as the string "True" under HKLM\Software\MultiBaseCS, so the run
        ' needs rights to create that key.
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' The earlier values are captured first, with Nothing where a flag was absent, so
            ' Finally can put the key back as it was.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                ' AppPath points the program at the temporary folder, where it finds the ini
                ' written above.
                App.Version.AppPath = Folder
                ' Finally still runs after this Return. The flags are restored and the folder
                ' deleted once StartSession has returned, so the session must not need the ini
                ' later.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A flag that was absent before is deleted, and False means no error if it is
                    ' already gone. A flag that was present gets its old value back.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: the Eingabe module opens from the main window's module selection, and an observation entered on its
    ' page (species, observer, date, place) is saved into the database.
    <Fact>
    Public Sub EingabeModule_NewObservation_IsSavedFromPage()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Observer = Guid.NewGuid, Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Three inserts go in one command. Species ID 1001 is what txtArt later receives. The
            ' observer and place GUIDs are kept for the page and for the final check.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @a, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1);" &
                                           "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1);" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Observer) : cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The date below is typed as dd.MM.yyyy text. Fixing de-DE makes it parse the same on any
        ' machine.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            ' Searches the second menu level for the item named after the enum constant. First
            ' throws if no item matches.
            Dim Item = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
                             First(Function(m) m.Name = clsEnums.eMenuConstants.cMenu_Modulauswahl_Eingabe.ToString)
            ' PerformClick runs the item's Click handlers as a user click would.
            Item.PerformClick()
            Dim Page = Assert.IsType(Of ctlEingabe)(Main.Page)
            Assert.True(Page.Visible)
            Assert.Equal(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Eingabe, Main.Navigator.SelectedPage)

            ' A new observation in category Amphibien_Reptilien must exist before its Beobachtung
            ' control is looked up.
            Page.Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien)
            Dim B = CType(Page.Controls.Find("Beobachtung", True)(0), NORNERIO.MultiBaseCS.UserControls.Beobachtung)
            ' The species is given by its ID as text and the observer by its GUID string, so the
            ' FilterTextBoxes must resolve those keys.
            CType(B.Controls.Find("txtArt", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = "1001"
            CType(B.Controls.Find("txtBeobachter", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = Observer.ToString
            CType(B.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "01.05.2024"
            ' The place is set through the page method rather than through a control.
            Page.Set_GUID_Ort(Place.ToString)
            Dim ErrorMsg As String = ""
            Assert.True(Page.Beobachtung_Store(False, ErrorMsg), ErrorMsg)

            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("SELECT ID_Art, GUID_Ort FROM tblDaten WHERE GUID_Daten = @d", c)
                    ' Page.GUID_Daten is the saved row's key as a string. It is parsed back to
                    ' Guid to match the uuid column.
                    cmd.Parameters.AddWithValue("d", Guid.Parse(Page.GUID_Daten))
                    Using r = cmd.ExecuteReader()
                        Assert.True(r.Read())
                        Assert.Equal(1001, CInt(r(0)))
                        ' The value goes through ToString and Guid.Parse, so the check holds
                        ' whether the driver returns a Guid or text.
                        Assert.Equal(Place, Guid.Parse(r(1).ToString))
                    End Using
                End Using
            End Using

            ' The side panel (additional fields, details, files, map) opens on the saved observation.
            Page.IsShowZusatzfelder = True
            ' The details panel is sought only among Panel2's direct children. Single fails if
            ' there is none or more than one.
            Dim Split = CType(Page.Controls.Find("SplitterMain", True)(0), ComponentFactory.Krypton.Toolkit.KryptonSplitContainer)
            Dim Details = Split.Panel2.Controls.OfType(Of NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Details).Single()
            Assert.True(Details.Visible)
            Assert.Equal(Guid.Parse(Page.GUID_Daten), Guid.Parse(Details.GUID_Daten))
        Finally
            ' The culture is restored before the window closes, even when an assertion failed.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: on the Eingabe page the species is picked from its list with the mouse, then a click into Anzahl
    ' and the count typed: the field holds it (the list kept the program's keyboard after it closed; the keys went nowhere).
    ' The window runs its own message loop (ShowDialog), as the program does: Application.DoEvents passes every key on.
    <Fact>
    Public Sub EingabeModule_CountTypedAfterSpeciesPickedFromList_IsTaken()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        ' generate_series from 1 to 6 makes species 1001 to 1006, named "Art 1" to "Art 6". So
        ' "Art 3" is ID 1003, the value asserted at the end.
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Artentyp) " &
                                                                      "SELECT 1000 + i, gen_random_uuid(), '1.0.0.' || (1000 + i), 'Art ' || i, 'Art ' || i, 1, 130 FROM generate_series(1, 6) i", c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
        ' These are set in step 0 and used by later steps. They stay Nothing if step 0 never ran,
        ' which is why Anzahl is read with ?. at the end.
        Dim Art As NORNERIO.Standard.Controls.FilterTextBox = Nothing, Anzahl As NORNERIO.MultiBaseCS.UserControls.Anzahl = Nothing
        ' Picked and Count keep what the tick handler saw, for asserting after ShowDialog returns.
        ' Step holds the position in the sequence.
        Dim Picked As String = Nothing, Count As Integer? = Nothing, [Step] = 0
        ' Each step clicks or types with the X server's mouse and keyboard (xdotool); the window's loop handles it before the next.
        Dim Xdo = Sub(Args As String, Target As Control, At As Rectangle)
                      If Target IsNot Nothing Then
                          ' Integer division finds the centre. A 75 x 23 rectangle at 0,0 gives
                          ' client point 37,11, which is then turned into screen coordinates.
                          Dim p = Target.PointToScreen(New Point(At.X + At.Width \ 2, At.Y + At.Height \ 2))
                          ' xdotool chains commands, so the pointer move runs before the given
                          ' click in the same call.
                          Args = "mousemove " & p.X & " " & p.Y & " " & Args
                      End If
                      ' WaitForExit blocks the UI thread until xdotool has sent its input. The
                      ' window's loop then handles that input after this tick returns.
                      Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False}).WaitForExit()
                  End Sub
        ' A WinForms Timer ticks on the UI thread inside ShowDialog's loop. Each tick does at most
        ' one step, at one-second spacing.
        Using T As New Timer With {.Interval = 1000}
            Dim Ticks = 0
            AddHandler T.Tick, Sub()
                                   ' Ticks counts every tick. It serves both the layout wait in
                                   ' step 1 and the cap of 30.
                                   Ticks += 1
                                   If [Step] = 0 Then
                                       Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
                                            First(Function(m) m.Name = clsEnums.eMenuConstants.cMenu_Modulauswahl_Eingabe.ToString).PerformClick()
                                       CType(Main.Page, ctlEingabe).Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien)
                                       ' Both controls are searched across the whole page, and the
                                       ' first match of each name is taken.
                                       Art = CType(Main.Page.Controls.Find("txtArt", True)(0), NORNERIO.Standard.Controls.FilterTextBox)
                                       Anzahl = CType(Main.Page.Controls.Find("Anzahl", True)(0), NORNERIO.MultiBaseCS.UserControls.Anzahl)
                                       [Step] = 1
                                   ElseIf [Step] = 1 AndAlso Ticks > 4 Then ' the page takes clicks once it is laid out
                                       Dim Button = Art.Controls.Find("btnEingabe", True)(0)
                                       ' A click at the centre of the FilterTextBox's btnEingabe
                                       ' opens its list.
                                       Xdo("click 1", Button, Button.ClientRectangle)
                                       [Step] = 2
                                   ElseIf [Step] = 2 AndAlso Art.IsPopupOpen Then
                                       ' The popup grid is read from FilterTextBoxStyle's
                                       ' non-public _DataGridView property on Art.
                                       Dim List = CType(GetType(NORNERIO.Standard.Controls.FilterTextBoxStyle).GetProperty("_DataGridView", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Art), DataGridView)
                                       ' The click goes to the centre of the displayed rectangle
                                       ' of the row whose DisplayMember cell reads "Art 3". First
                                       ' throws if no such row exists.
                                       Xdo("click 1", List, List.GetRowDisplayRectangle(List.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(Art.DisplayMember).Value) = "Art 3").Index, True))
                                       [Step] = 3
                                   ElseIf [Step] = 3 AndAlso Not Art.IsPopupOpen Then
                                       ' Once the list has closed, Value holds the picked species'
                                       ' key.
                                       Picked = Art.Value
                                       Dim Box = Anzahl.Controls.Find("txtAnzahlMin", True)(0)
                                       Xdo("click 1", Box, Box.ClientRectangle)
                                       [Step] = 4
                                   ElseIf [Step] = 4 Then
                                       ' With Target Nothing no pointer move is added, so "7" goes
                                       ' to whatever holds the keyboard focus after the click into
                                       ' txtAnzahlMin.
                                       Xdo("type 7", Nothing, Nothing)
                                       [Step] = 5
                                   ElseIf [Step] = 5 OrElse Ticks > 30 Then
                                       Count = Anzahl?.AnzahlMin
                                       T.Stop()
                                       ' Closing the window ends ShowDialog, and the test then
                                       ' continues after it.
                                       Main.Close()
                                   End If
                               End Sub
            T.Start()
            Try
                ' ShowDialog runs the message loop that drives the timer and handles the xdotool
                ' input.
                Main.ShowDialog()
            Finally
                Main.Dispose()
            End Try
        End Using
        Assert.Equal("1003", Picked)
        Assert.Equal(New Integer?(7), Count)
    End Sub

    ''' <summary>Adds the Amsel (4001) and an observer; returns the observer's key.</summary>
    Private Shared Function AddAmselAndObserver(Cs As String) As Guid
        Dim Observer = Guid.NewGuid
        ' Both inserts go in one command. The species key 4001 is what LocatedBird types into
        ' txtArt.
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Artentyp) VALUES (4001, @a, '4.0.0.4001', 'Turdus merula', 'Amsel', 4, 140);" &
                                                                      "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1)", c)
            c.Open()
            cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Observer)
            cmd.ExecuteNonQuery()
        End Using
        ' The observer GUID is returned for txtBeobachter.
        Return Observer
    End Function

    ''' <summary>Eingabe › Vögel: the Amsel, the observer and a date, then the Ort header's "Fundpunkt verorten", whose dialog Fill fills and this finishes.</summary>
    Private Shared Function LocatedBird(Main As frmMain, Page As ctlEingabe, Observer As Guid, Fill As Action(Of NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten)) As NORNERIO.MultiBaseCS.UserControls.Beobachtung
        ' The command must report that it ran before the Beobachtung control is looked up.
        Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Eingabe_Voegel))
        Dim B = CType(Page.Controls.Find("Beobachtung", True)(0), NORNERIO.MultiBaseCS.UserControls.Beobachtung)
        CType(B.Controls.Find("txtArt", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = "4001"
        CType(B.Controls.Find("txtBeobachter", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = Observer.ToString
        CType(B.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "01.05.2024"
        ' The answerer is armed before the click that opens frmKoordinaten, so it is ready when
        ' that dialog appears. Its callback applies Fill and then finishes the wizard.
        Dim Timers = CloudAndFileImportTests.Answer(Of NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten)(New List(Of String), Sub(k)
                                                                                                                                    Fill(k)
                                                                                                                                    CType(k.Controls.Find("WizardControl", True)(0), DevExpress.XtraWizard.WizardControl).PerformFinishClick()
                                                                                                                                End Sub)
        ' The Ort header button is read from the non-public cmdOrtRasterAssistent property of
        ' Beobachtung and clicked.
        CType(GetType(NORNERIO.MultiBaseCS.UserControls.Beobachtung).GetProperty("cmdOrtRasterAssistent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(B), ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup).PerformClick()
        ' The answering timers are stopped once the click has returned, so they cannot act on a
        ' later dialog.
        For Each T In Timers : T.Stop() : Next
        Return B
    End Function

    ' Job: a bird seen at its own point (Eingabe › Vögel, the Ort header's "Fundpunkt verorten" at UTM 33 of
    ' 13.42 E / 52.53 N) stores the raster its tolerance calls for: "genau (bis 100m)" the quadrant and five digits of TK25
    ' and LAEA raster, "Raster (MTB)" the MTB alone.
    <Fact>
    Public Sub EingabeModule_OwnPoint_StoresRasterOfItsTolerance()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Observer = AddAmselAndObserver(Cs)
        ' For each tolerance, this keeps the saved row's "MTB / MTBQ / Raster / LAEARaster" text.
        Dim Stored As New Dictionary(Of clsEnums.eToleranz, String)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            ' Menu_Clicked opens the module directly, without going through the menu item.
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Eingabe)
            Dim Page = Assert.IsType(Of ctlEingabe)(Main.Page)
            ' Two rounds run on the same page. Each enters and saves a new located bird, then
            ' reads that row back.
            For Each Toleranz In {clsEnums.eToleranz.genau_bis_100_m, clsEnums.eToleranz.Raster_MTB}
                Dim B = LocatedBird(Main, Page, Observer, Sub(k)
                                                              ' Tab 0 takes coordinates. EPSG 25833 is ETRS89 /
                                                              ' UTM zone 33N, and the easting and northing are
                                                              ' entered as text.
                                                              CType(k.Controls.Find("TabEingabeart", True)(0), DevExpress.XtraBars.Navigation.TabPane).SelectedPageIndex = 0
                                                              CType(k.Controls.Find("cboEPSG1", True)(0), NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG).EPSG = 25833
                                                              CType(k.Controls.Find("txtRechtswert", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "392821"
                                                              CType(k.Controls.Find("txtHochwert", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "5821162"
                                                          End Sub)
                ' The tolerance is set after the dialog has closed and before saving, by the
                ' enum's integer value.
                CType(B.Controls.Find("txtToleranz", True)(0), NORNERIO.Standard.Controls.FilterTextBox).Value = CInt(Toleranz)
                Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Eingabe_SaveData))
                ' concat turns NULL into empty text, and coalesce with nullif shows both NULL and
                ' empty as "-". For Raster_MTB only the MTB is filled, so the row reads "3446 / -
                ' / - / -".
                Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT concat(MTB, ' / ', coalesce(MTBQ::text, '-'), ' / ', coalesce(nullif(Raster, ''), '-'), ' / ', coalesce(nullif(LAEARaster, ''), '-')) FROM tblDaten WHERE GUID_Daten = @d", c)
                    c.Open()
                    cmd.Parameters.AddWithValue("d", Guid.Parse(Page.GUID_Daten))
                    Stored(Toleranz) = CStr(cmd.ExecuteScalar())
                End Using
            Next
            Assert.Equal("3446 / 4 / 41331 / 32114", Stored(clsEnums.eToleranz.genau_bis_100_m))
            Assert.Equal("3446 / - / - / -", Stored(clsEnums.eToleranz.Raster_MTB))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Eingabe › Vögel, "Fundpunkt verorten" with TK25 sheet 4640 and Quadrant NO (2), OK, SaveData:
    ' the observation keeps its quadrant (Raster (Quadrant), MTBQ 2) and the field shows "4640 / NO / 2" after reloading
    ' (it was stored as Raster (MTB) without MTBQ).
    <Fact>
    Public Sub EingabeModule_SheetAndQuadrantFromDialog_KeepsQuadrant()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Observer = AddAmselAndObserver(Cs)
        Dim Stored As String
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Eingabe)
            Dim Page = Assert.IsType(Of ctlEingabe)(Main.Page)
            Dim B = LocatedBird(Main, Page, Observer, Sub(k)
                                                          ' Tab 2 takes a TK25 sheet. The quadrant option is
                                                          ' checked, and the combo gets quadrant "2".
                                                          CType(k.Controls.Find("TabEingabeart", True)(0), DevExpress.XtraBars.Navigation.TabPane).SelectedPageIndex = 2
                                                          CType(k.Controls.Find("txtTK25MTB", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "4640"
                                                          CType(k.Controls.Find("optTK25RasterQuadrant", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                                                          CType(k.Controls.Find("cboTK25MTBQ", True)(0), NORNERIO.Standard.Controls.DevEx.EingabeComboListBox).Value = "2"
                                                      End Sub)
            ' Right after the dialog, before saving, the field must show the sheet, the quadrant
            ' label and its number.
            Assert.Equal("4640 / NO / 2", CStr(CType(B.Controls.Find("txtMTB", True)(0), NORNERIO.Standard.Controls.Eingabe).Value))
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Eingabe_SaveData))
            ' After ReloadData, the second check on txtMTB shows what was loaded, not what the
            ' dialog left behind.
            Page.ReloadData()
            Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT concat(ID_Toleranz, ' / ', MTB, ' / ', coalesce(MTBQ::text, '-')) FROM tblDaten WHERE GUID_Daten = @d", c)
                c.Open()
                cmd.Parameters.AddWithValue("d", Guid.Parse(Page.GUID_Daten))
                Stored = CStr(cmd.ExecuteScalar())
            End Using
            ' The expected text is built from the enum's integer value, so it follows
            ' eToleranz.Raster_Quadrant whatever that number is.
            Assert.Equal(CInt(clsEnums.eToleranz.Raster_Quadrant) & " / 4640 / 2", Stored)
            Assert.Equal("4640 / NO / 2", CStr(CType(B.Controls.Find("txtMTB", True)(0), NORNERIO.Standard.Controls.Eingabe).Value))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Eingabe, Zusatzfelder, "Zusatzfeld hinzufügen / bearbeiten" of a saved observation: the field
    ' lists the additional fields, a value is stored under the field picked there; a name typed into it adds a new field
    ' (the field was a plain text box showing "-1": no existing field could be picked); a yes/no field's value is picked from its list.
    <Fact>
    Public Sub EingabeModule_AdditionalFieldPickedFromList_StoresValue()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        ' Lists collects each dialog's item list joined by "|", and Round counts the dialogs
        ' answered. Page and OldShow sit outside Try so Finally can restore the setting.
        Dim Lists As New List(Of String), Round = 0, Page As ctlEingabe = Nothing, OldShow As Boolean
        ' This 200 ms timer polls for the visible frmEditDetail. It is started before each click
        ' and stops itself on the first dialog found, so each start answers one dialog.
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim Dlg = System.Windows.Forms.Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.UserControls.frmEditDetail).FirstOrDefault(Function(x) x.Visible)
                                    If Dlg Is Nothing Then Return
                                    Answer.Stop()
                                    Dim Field = Dlg.Controls.Find("cboDetailField", True)(0)
                                    ' cboDetailField holds more than one ComboBoxEdit, and only
                                    ' the visible one is used. Single fails unless exactly one is
                                    ' visible.
                                    Dim Combo = Field.Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single(Function(c) c.Visible)
                                    Dim Items = Combo.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList()
                                    Lists.Add(String.Join("|", Items))
                                    Round += 1
                                    If Round = 1 Then
                                        ' IndexOf returns -1 for a missing name, and that index
                                        ' leaves no item picked.
                                        Combo.SelectedIndex = Items.IndexOf("Wassertemperatur (VD)")   ' picked in its drop-down
                                    ElseIf Round = 2 Then
                                        Combo.SelectedIndex = Items.IndexOf("Beschattet (VD)")   ' a yes/no field: its value is picked from a list too
                                        Dim Value = Dlg.Controls.Find("cboDetailValue", True)(0).Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single(Function(c) c.Visible)
                                        Value.SelectedIndex = Value.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList().IndexOf("Ja")
                                    Else
                                        ' Round 3: a real click gives the editor keyboard focus so
                                        ' xdotool's keys land there. ctrl+a selects any old text
                                        ' before "Wasserstand" is typed.
                                        StandInClickTests.MouseClick(Combo)   ' a click into the field and a new name typed, taken when the field is left
                                        Using x = Process.Start(New ProcessStartInfo("xdotool", "key ctrl+a type Wasserstand") With {.UseShellExecute = False})
                                            x.WaitForExit()
                                        End Using
                                        ' Twenty rounds of DoEvents with 20 ms sleeps, about 400
                                        ' ms in all, let the typed keys reach the editor before
                                        ' validation.
                                        For i = 1 To 20 : System.Windows.Forms.Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                                        ' The Eingabe control's private Combo_Validating is called
                                        ' with a fresh CancelEventArgs, as leaving the field would
                                        ' call it. This takes the typed name as a new field.
                                        GetType(NORNERIO.Standard.Controls.DevEx.Eingabe).GetMethod("Combo_Validating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Field, {Combo, New System.ComponentModel.CancelEventArgs})
                                    End If
                                    ' Rounds 1 and 3 type their value as text: "12" for
                                    ' Wassertemperatur and "hoch" for the new field. Round 2 has
                                    ' already picked "Ja".
                                    If Round <> 2 Then CType(Dlg.Controls.Find("cboDetailValue", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = If(Round = 1, "12", "hoch")
                                    ' The private OK handler is invoked instead of a button click,
                                    ' just as in frmEditOrt.
                                    GetType(NORNERIO.MultiBaseCS.UserControls.frmEditDetail).GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Dlg, Nothing)
                                End Sub
        Try
            Main.Show()
            ' One observation is saved, and Saved(0) is the key whose details are checked at the
            ' end.
            Dim Saved = Part003NavigationTests.SaveObservations(Main, Cs, 1)
            ' The fields are inserted after that save and before any dialog opens. The dialog's
            ' list therefore shows them only if it reads them when it opens.
            Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("INSERT INTO tblUserFields (ID_UF, UserField, ID_DT, Flag_1, Flag_Details) VALUES (101, 'Wassertemperatur', 1, 1, 1), (102, 'Beschattet', 9, 1, 1)", c)
                c.Open()
                cmd.ExecuteNonQuery()
            End Using
            Page = Assert.IsType(Of ctlEingabe)(Main.Page)
            OldShow = Page.IsShowZusatzfelder   ' kept in the registry, put back afterwards
            Page.IsShowZusatzfelder = True
            Dim Split = CType(Page.Controls.Find("SplitterMain", True)(0), ComponentFactory.Krypton.Toolkit.KryptonSplitContainer)
            Dim Details = Split.Panel2.Controls.OfType(Of NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Details).Single()
            Dim Button = CType(GetType(NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Details).GetField("cmdEditDetails", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Details), DevExpress.XtraBars.Navigation.AccordionContextButton)
            ' The timer is armed before each click. Three recorded lists show that each click
            ' returned only after its dialog was answered.
            For i = 1 To 3
                Answer.Start()
                Button.PerformClick()   ' "Zusatzfeld hinzufügen oder bearbeiten" of the Zusatzfelder group
            Next
            ' Every round lists the prompt entry, then the two fields in name order, each with its
            ' " (VD)" suffix.
            Assert.Equal(Enumerable.Repeat("- Zusatzfeld auswählen oder neu hinzufügen -|Beschattet (VD)|Wassertemperatur (VD)", 3), Lists)
            Dim Rows As New List(Of String)
            ' concat turns a NULL UserItem into empty text, which gives "102  = 1" with two
            ' spaces. Descending ID_UF puts the new field, stored under ID_UF 0 with its name,
            ' last. The "Ja" pick is stored as 1.
            Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT concat(ID_UF, ' ', UserItem, ' = ', Wert) FROM tblDetails WHERE GUID_Daten = @d ORDER BY ID_UF DESC", c)
                c.Open()
                cmd.Parameters.AddWithValue("d", Guid.Parse(Saved(0)))
                Using r = cmd.ExecuteReader()
                    While r.Read() : Rows.Add(r.GetString(0)) : End While
                End Using
            End Using
            Assert.Equal({"102  = 1", "101  = 12", "0 Wasserstand = hoch"}, Rows)
        Finally
            ' The timer is disposed first, so no pending tick runs while the window closes.
            Answer.Dispose()
            ' The registry-kept setting is put back only if the page was reached.
            If Page IsNot Nothing Then Page.IsShowZusatzfelder = OldShow
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
