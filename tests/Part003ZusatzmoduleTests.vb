' Drives the add-on modules page through its real startup path: each test builds a fresh
' PostgreSQL database from the project template, starts a full session via Start, seeds rows with
' SQL, works the page or its documentation view, then reads the tables back to check what was
' stored. Start returns the main window and hands back the connection string and application
' object through ByRef parameters, so a test can drive the UI and query the same database.
' FindControl locates pages that carry no name by walking the control tree. Every test closes and
' disposes the main window in a Finally block, and tests that type dates switch the thread culture
' to de-DE and restore it there.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>
''' Part 003/009: the add-on modules page (Erweiterungen): its frame (ctlZusatzmodule), list (Zusatzmodule) and
''' the documentation view the page hosts.
''' </summary>
Public Class Part003ZusatzmoduleTests

    ''' <summary>Starts the program on a new PostgreSQL database as Part003EingabeTests does.</summary>
    Private Shared Function Start(ByRef Cs As String, ByRef App As clsApplication) As frmMain
        ' The database name joins a fixed prefix with eight lowercase hex digits of a new GUID, so
        ' each call gets its own database and the name stays a valid unquoted identifier;
        ' PostgreSQL takes no parameters for identifiers in CREATE DATABASE, hence the
        ' concatenation.
        Dim Name = "mbcs_p003z_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' The new database is a copy of TestDb.ProjectTemplate, so it starts with that
            ' template's schema and rows.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The builder keeps server and credentials from TestDb.ConnectionString and changes only
        ' the database name; the result goes back to the caller through Cs.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS keeps this statement harmless when the template already contains a
            ' MultiBaseCS table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' A temporary folder named like the database becomes the application path, so the ini
        ' written next is found there.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The ini's [Default] section holds the connection under "Verbindung Datenbank", with
        ' Provider=NPGSQL in front of the Npgsql connection string, so the session can connect to
        ' the new database.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        ' Both flags are written under HKEY_LOCAL_MACHINE\Software\MultiBaseCS, which needs write
        ' access to that hive.
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' Saved holds each flag's earlier value in the same order as Flags, Nothing where the
            ' value did not exist, so the Finally block can put the registry back as it was.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                App = New clsApplication
                App.Version.AppPath = Folder
                ' StartSession runs while the flags and the ini are still in place; both are
                ' removed in Finally as soon as it returns, so whatever the session needs from
                ' them must be read during this call.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A flag that did not exist before is deleted again; passing False makes
                    ' DeleteValue skip a value that is already gone instead of throwing.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                ' Deleting recursively removes the ini together with anything else the session
                ' wrote into the folder.
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: the documentation view of the add-on modules page lists the documentation entries of a place.
    <Fact>
    Public Sub Dokumentation_ShowsEntriesOfPlace()
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        ' Other has no tblGeometrie row; its timeline entry exists only to show that entries of
        ' other places are filtered out.
        Dim Place = Guid.NewGuid, Other = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' One statement batch inserts the place and two timeline entries, 'Entlandung' for
            ' Place and 'Anderswo' for Other; the timeline GUIDs are new on each run.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1);" &
                                           "INSERT INTO tblGeometrieTimeLine (GUID_GeometrieTimeLine, GUID_Ort, Beschreibung, Datum) VALUES (@t1, @o, 'Entlandung', '2024-03-01'), (@t2, @x, 'Anderswo', '2024-04-01')", c)
                cmd.Parameters.AddWithValue("o", Place) : cmd.Parameters.AddWithValue("x", Other)
                cmd.Parameters.AddWithValue("t1", Guid.NewGuid) : cmd.Parameters.AddWithValue("t2", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            ' The documentation view is built on its own with the session's application object,
            ' and Using disposes it before the main window closes.
            Using Doku As New Zusatzmodule_Dokumentation With {.Application = App}
                Doku.GUID_Ort = Place.ToString
                ' The place is set before FillGrid, so the grid read below is the one filled for
                ' Place.
                Doku.FillGrid(True)
                ' Controls.Find searches all descendants by name; indexing (0) throws when no
                ' control named GridGroupingControl exists, which fails the test.
                Dim Grid = CType(Doku.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
                Dim Rows = Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(r) CStr(r.Item("Beschreibung"))).ToArray
                ' Exactly one row is expected: Other's 'Anderswo' must not appear.
                Assert.Equal({"Entlandung"}, Rows)
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>The control of type T inside Owner (the pages are made in code and carry no name).</summary>
    Private Shared Function FindControl(Of T As Control)(Owner As Control) As T
        ' Depth-first, pre-order search: each child is tested before its own children, so the
        ' first match in Controls order wins, and Nothing comes back when no control of type T
        ' exists anywhere below Owner.
        For Each c As Control In Owner.Controls
            If TypeOf c Is T Then Return CType(c, T)
            Dim Inner = FindControl(Of T)(c)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    ' Job: the Erweiterungen page, opened from the main window, adds a Gewölle survey (an add-on record) at a
    ' place and saves it; the survey is stored with the add-on type, place, date and remark.
    <Fact>
    Public Sub Erweiterungen_SavesGewoelleSurvey()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE "12.04.2024" reads as 12 April 2024; the previous culture is kept in Culture
        ' and restored in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Dim Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The place gets ID_Ort 1 and the name the data control is expected to show once the
            ' place is set.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Scheune Hof Meyer', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            ' The window is shown before the module opens, and the page is then found by type
            ' because it has no name.
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.Erweiterungen)
            Dim Page = FindControl(Of ctlZusatzmodule)(Main)
            Assert.True(Page.Visible)
            ' AddInType is set before AddAufnahme and the place only after it; the name check
            ' below then shows that setting GUID_Ort fills the open survey's data control.
            Page.AddInType = clsEnums.eAddInType.Gewoelle
            Page.AddAufnahme()
            Page.GUID_Ort = Place.ToString
            Dim Daten = FindControl(Of Zusatzmodule_Daten_Gewoelle)(Page)
            Assert.Equal("Scheune Hof Meyer", CType(Daten.Controls.Find("txtOrtsbezeichnung", True)(0), NORNERIO.Standard.Controls.Eingabe).Value)
            CType(Daten.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "12.04.2024"
            CType(Daten.Controls.Find("txtBemerkung", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "Schleiereule, 14 Gewölle"
            Dim ErrMsg As String = ""
            ' Aufnahme_Store reports failure through its Boolean result and puts the reason into
            ' ErrMsg, which becomes the assertion message.
            Assert.True(Page.Aufnahme_Store(ErrMsg), ErrMsg)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The survey is looked up by place, and the two Read calls below require exactly
                ' one stored row.
                Using cmd As New NpgsqlCommand("SELECT ID_Aufnahmetyp, Datum, Bemerkung FROM tblAufnahme WHERE GUID_Ort=@o", c)
                    cmd.Parameters.AddWithValue("o", Place)
                    Using r = cmd.ExecuteReader()
                        Assert.True(r.Read())
                        ' The stored type is compared as the enum's integer value.
                        Assert.Equal(CInt(clsEnums.eAddInType.Gewoelle), CInt(r(0)))
                        ' .Date drops any time part so only the calendar day is compared.
                        Assert.Equal(New Date(2024, 4, 12), CDate(r(1)).Date)
                        Assert.Equal("Schleiereule, 14 Gewölle", CStr(r(2)))
                        Assert.False(r.Read())
                    End Using
                End Using
            End Using
        Finally
            Main.Close()
            Main.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Job: a new Gewölle survey gets its first observation through the list's add menu (Säugetiere) and the
    ' observation dialog; the survey keeps its GUID, and the observation carries its group, date and the number typed.
    <Fact>
    Public Sub Erweiterungen_GewoelleSurvey_GetsFirstObservation()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Dim Place = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Scheune Hof Meyer', 0, 0, 0, 1);" &
                                           "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (3001, @a, '3.0.0.3001', 'Microtus arvalis', 'Feldmaus', 3)", c)
                cmd.Parameters.AddWithValue("o", Place) : cmd.Parameters.AddWithValue("a", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' A Windows Forms timer raises Tick through the UI thread's message loop, so it can fire
        ' while Menu_Clicked is blocked with its dialog open; it is created before Try so Finally
        ' can dispose it.
        Dim Ticker As New Timer With {.Interval = 200}
        Try
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.Erweiterungen)
            Dim Page = FindControl(Of ctlZusatzmodule)(Main)
            Page.AddInType = clsEnums.eAddInType.Gewoelle
            Page.AddAufnahme()
            Page.GUID_Ort = Place.ToString
            ' Only the date is typed; the observation check later expects this same date although
            ' the dialog is never given one.
            CType(FindControl(Of Zusatzmodule_Daten_Gewoelle)(Page).Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "12.04.2024"
            Dim ErrMsg As String = ""
            Assert.True(Page.Aufnahme_Store(ErrMsg), ErrMsg)
            ' The survey GUID is kept as the page's string so it can be compared after the dialog
            ' has closed.
            Dim Survey = Page.GUID_Aufnahme
            ' The observation dialog: species and number typed, then OK.
            Dim Field = Function(f As Form, Name As String) f.Controls.Find("ctl_" & CInt([Enum].Parse(GetType(frmEditZusatzBeobachtung).GetNestedType("eFields", Reflection.BindingFlags.NonPublic), Name)), True)(0)
            ' Seen remembers the dialog already handled, so a later tick that finds the same form
            ' still visible does nothing.
            Dim Seen As Form = Nothing
            AddHandler Ticker.Tick, Sub()
                                        ' Only a visible instance counts, since OpenForms can also
                                        ' list forms that are hidden.
                                        Dim f = System.Windows.Forms.Application.OpenForms.OfType(Of frmEditZusatzBeobachtung).FirstOrDefault(Function(x) x.Visible)
                                        If f Is Nothing OrElse f Is Seen Then Return
                                        Seen = f
                                        ' "3001" is the ID_Art of the Feldmaus row inserted above,
                                        ' so the observation points at that species.
                                        CType(Field(f, "Art"), NORNERIO.Standard.Controls.FilterTextBox).Value = "3001"
                                        CType(Field(f, "Anzahl_Min"), NORNERIO.Standard.Controls.Eingabe).Value = "7"
                                        ' Passing Nothing as the argument list requires the
                                        ' handler to take no parameters; otherwise Invoke throws.
                                        f.GetType.GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                                    End Sub
            Ticker.Start()
            ' Menu_Clicked is private, so it is called through reflection with a null sender,
            ' empty event args and a menu tag string as third argument; Seen must be set once this
            ' call returns, so the dialog has to open and be answered within it.
            GetType(Zusatzmodule).GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(FindControl(Of Zusatzmodule)(Page), {Nothing, EventArgs.Empty, "400004"})
            Ticker.Stop()
            Assert.NotNull(Seen)
            ' An unchanged GUID shows that adding the observation did not start a new survey.
            Assert.Equal(Survey, Page.GUID_Aufnahme)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The subquery counts all surveys next to the observation found by its species; a
                ' total of one means the dialog stored no second survey.
                Using cmd As New NpgsqlCommand("SELECT (SELECT COUNT(*) FROM tblAufnahme), d.GUID_Group, d.Datum, d.Anzahl_Min FROM tblDaten d WHERE d.ID_Art=3001", c)
                    Using r = cmd.ExecuteReader()
                        Assert.True(r.Read())
                        Assert.Equal(1L, CLng(r(0)))
                        ' GUID_Group links the observation to the survey stored earlier.
                        Assert.Equal(New Guid(Survey), CType(r(1), Guid))
                        ' The date was typed only into the survey, so 12 April 2024 here shows the
                        ' observation took the survey's date.
                        Assert.Equal(New Date(2024, 4, 12), CDate(r(2)).Date)
                        Assert.Equal(7, CInt(r(3)))
                        Assert.False(r.Read())
                    End Using
                End Using
            End Using
        Finally
            ' Disposing the timer stops further ticks before the forms close.
            Ticker.Dispose()
            Main.Close()
            Main.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Job: a stored Gewölle survey opens again when its place is chosen while no survey is open; its list shows its
    ' observation.
    <Fact>
    Public Sub Erweiterungen_ChosenPlace_OpensStoredSurvey()
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        ' Survey is fixed up front so the stored survey can be inserted under a known GUID and
        ' compared with the page later.
        Dim Place = Guid.NewGuid, Survey = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The batch inserts a place, the species, a survey at that place dated 12 April 2024,
            ' and one observation with Anzahl_Min 7 whose GUID_Group points at the survey.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Scheune Hof Meyer', 0, 0, 0, 1);" &
                                           "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (3001, @a, '3.0.0.3001', 'Microtus arvalis', 'Feldmaus', 3);" &
                                           "INSERT INTO tblAufnahme (GUID_Aufnahme, ID_Aufnahme, ID_Aufnahmetyp, GUID_Ort, Datum) VALUES (@s, 1, 5, @o, '2024-04-12');" &
                                           "INSERT INTO tblDaten (GUID_Daten, GUID_Ort, GUID_Group, ID_Art, ID_AddIn, ID_Kategorie, Anzahl_Min) VALUES (@d, @o, @s, 3001, 5, 3, 7)", c)
                cmd.Parameters.AddWithValue("o", Place) : cmd.Parameters.AddWithValue("a", Guid.NewGuid)
                cmd.Parameters.AddWithValue("s", Survey) : cmd.Parameters.AddWithValue("d", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.Erweiterungen)
            Dim Page = FindControl(Of ctlZusatzmodule)(Main)
            ' AddAufnahme is not called, so no survey is open when the place is handed to the
            ' page.
            Page.AddInType = clsEnums.eAddInType.Gewoelle
            ' Ort suchen: the place chosen in the search is handed to the page.
            Page.GUID_Ort = Place.ToString
            ' Setting GUID_Ort alone must load the stored survey, whose GUID the page then
            ' reports.
            Assert.Equal(Survey, New Guid(Page.GUID_Aufnahme))
            Dim Grid = CType(FindControl(Of Zusatzmodule)(Page).Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            ' The list shows species by German name; ID_Art 3001 appears as 'Feldmaus' from the
            ' tblArten row inserted above.
            Assert.Equal({"Feldmaus"}, Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(r) CStr(r.Item("Art_Deutsch"))).ToArray)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Rule: a stored Gewölle survey with a full date is not stored once its date is cleared; the page reports the
    ' missing date and the stored date stays.
    <Fact>
    Public Sub Erweiterungen_StoredSurvey_ClearedDate_IsRefused()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Dim Place = Guid.NewGuid, Survey = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Scheune Hof Meyer', 0, 0, 0, 1);" &
                                           "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (3001, @a, '3.0.0.3001', 'Microtus arvalis', 'Feldmaus', 3);" &
                                           "INSERT INTO tblAufnahme (GUID_Aufnahme, ID_Aufnahme, ID_Aufnahmetyp, GUID_Ort, Datum) VALUES (@s, 1, 5, @o, '2024-04-12');" &
                                           "INSERT INTO tblDaten (GUID_Daten, GUID_Ort, GUID_Group, ID_Art, ID_AddIn, ID_Kategorie, Anzahl_Min) VALUES (@d, @o, @s, 3001, 5, 3, 7)", c)
                cmd.Parameters.AddWithValue("o", Place) : cmd.Parameters.AddWithValue("a", Guid.NewGuid)
                cmd.Parameters.AddWithValue("s", Survey) : cmd.Parameters.AddWithValue("d", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.Erweiterungen)
            Dim Page = FindControl(Of ctlZusatzmodule)(Main)
            Page.AddInType = clsEnums.eAddInType.Gewoelle
            Page.GUID_Ort = Place.ToString
            Assert.Equal(Survey, New Guid(Page.GUID_Aufnahme))
            Dim Datum = CType(FindControl(Of Zusatzmodule_Daten_Gewoelle)(Page).Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe)
            ' Under de-DE the stored date 2024-04-12 is shown as "12.04.2024".
            Assert.Equal("12.04.2024", Datum.Value)
            Datum.Value = ""
            Dim ErrMsg As String = ""
            Assert.False(Page.Aufnahme_Store(ErrMsg))
            Assert.Contains("Beobachtungsdatum", ErrMsg)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The survey is read back by its GUID; after the refused store its date must still
                ' be 12 April 2024.
                Using cmd As New NpgsqlCommand("SELECT Datum FROM tblAufnahme WHERE GUID_Aufnahme=@s", c)
                    cmd.Parameters.AddWithValue("s", Survey)
                    Assert.Equal(New Date(2024, 4, 12), CDate(cmd.ExecuteScalar()).Date)
                End Using
            End Using
            ' The date is typed again, so leaving the page stores without a message.
            Datum.Value = "12.04.2024"
        Finally
            Main.Close()
            Main.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' The page's next-record command steps to the next place holding records of the chosen add-on (beaver),
    ' skipping places without them.
    <Fact>
    Public Sub Erweiterungen_NextStepsToNextPlaceOfAddIn()
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        ' Fixed GUIDs, ID_Ort values and names all ascend together as Aue, Bach, Cham, so the
        ' expected order is the same whichever of these the navigation sorts by.
        Dim Aue = New Guid("11111111-0000-0000-0000-000000000001"), Bach = New Guid("22222222-0000-0000-0000-000000000002"), Cham = New Guid("33333333-0000-0000-0000-000000000003")
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Aue and Cham each get a record with ID_AddIn 1 and Bach one with ID_AddIn 2;
            ' stepping from Aue must skip Bach and land on Cham.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@a, 1, 'Aue', 0, 0, 0, 1), (@b, 2, 'Bach', 0, 0, 0, 1), (@c, 3, 'Cham', 0, 0, 0, 1);" &
                                           "INSERT INTO tblDaten (GUID_Daten, GUID_Ort, ID_AddIn) VALUES (@d1, @a, 1), (@d2, @b, 2), (@d3, @c, 1)", c)
                cmd.Parameters.AddWithValue("a", Aue) : cmd.Parameters.AddWithValue("b", Bach) : cmd.Parameters.AddWithValue("c", Cham)
                cmd.Parameters.AddWithValue("d1", Guid.NewGuid) : cmd.Parameters.AddWithValue("d2", Guid.NewGuid) : cmd.Parameters.AddWithValue("d3", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.Erweiterungen)
            Dim Page = FindControl(Of ctlZusatzmodule)(Main)
            Page.AddInType = clsEnums.eAddInType.Biber
            Page.GUID_Ort = Aue.ToString
            ' First step: from Aue the next place with records of this add-on is Cham.
            Page.Navigate(clsEnums.eNavigation.NextItem)
            Assert.Equal(Cham, New Guid(Page.GUID_Ort))
            ' Second step from Cham, the last such place: the place stays Cham instead of wrapping
            ' round to Aue.
            Page.Navigate(clsEnums.eNavigation.NextItem)
            Assert.Equal(Cham, New Guid(Page.GUID_Ort))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
