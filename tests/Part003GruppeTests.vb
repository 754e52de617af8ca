' Drives the group-observation page of the main window end to end, each test against a freshly
' created PostgreSQL database. Each test calls Start to get a running main window, seeds rows with
' Npgsql, opens the group page through a menu command and then works its controls directly. Field
' looks up child controls by name, CallPrivate invokes non-public handlers, and WithDialog answers
' modal dialogs from a timer. NewGroup and OneObservation build the shared starting state: a new
' group with head data and, for OneObservation, one saved and selected observation. Every test
' closes and disposes the main window in its Finally block.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the Gruppenansicht module page (ctlGruppe) and its observation dialog (DevEx.frmEditGruppenbeobachtung).</summary>
Public Class Part003GruppeTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (see Part003NavigationTests).</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        ' The name gets an eight-hex-digit suffix from a new GUID so that repeated runs are
        ' unlikely to collide. It is concatenated into the SQL unquoted, which works because the
        ' "N" format yields only lowercase hex digits after a fixed lowercase prefix.
        Dim Name = "mbcs_p003g_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' CREATE DATABASE takes no parameters, so the name and template are built into the
            ' text. This connection uses TestDb.ConnectionString because the new database does not
            ' exist yet.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Cs becomes the caller's connection string to the new database, so tests can seed rows
        ' into the same database the program opens.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Makes sure a table named MultiBaseCS exists in the copied database before the
            ' program connects to it.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The ini file in the temporary application folder carries the connection string after a
        ' Provider=NPGSQL; prefix. It only has to exist during StartSession, because the Finally
        ' below deletes the folder once startup returns.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        ' Both flags are set to "True" under the machine-wide key for the length of startup. Their
        ' previous values are captured first so the Finally can put them back: a value that did
        ' not exist is deleted (without throwing if it is already gone), and any other is
        ' rewritten.
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                ' A Return inside Try still runs the Finally, so the flags and the folder are
                ' restored even when StartSession throws.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Searches child controls at any nesting depth. It throws if no control has that name (index 0
    ''' of an empty array) or if the first match is not a T.
    ''' </summary>
    Private Shared Function Field(Of T As Control)(Owner As Control, Name As String) As T
        Return CType(Owner.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub CallPrivate(Owner As Object, Name As String, ParamArray Args() As Object)
        ' Finds only non-public instance methods. For a public or missing name GetMethod returns
        ' Nothing and the Invoke fails. Exceptions thrown by the target arrive wrapped in a
        ' TargetInvocationException.
        Owner.GetType.GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Owner, Args)
    End Sub

    ' Job: in the Gruppenansicht page the head data of a group (observer, date, place) is entered once; each species
    ' is then added through the group's observation dialog (set up as ctlGruppe.Beobachtung_AddNew does; loaded
    ' as when shown, not shown here) and saved with its OK button; both rows are stored in one group.
    <Fact>
    Public Sub Gruppenansicht_GroupWithTwoSpecies_IsStored()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The date field is typed in day.month.year form, so the thread culture is switched to
        ' de-DE while the page reads it and restored in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim Observer = Guid.NewGuid, Place = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Two species of category 1 with IDs 1001 and 1002, one observer and one place are
                ' seeded. The observer and place GUIDs are kept so they can be typed into the page
                ' and compared with the stored rows.
                Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @a, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1), (1002, @c, '1.0.0.1002', 'Bufo bufo', 'Erdkröte', 1);" &
                                               "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1);" &
                                               "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("c", Guid.NewGuid)
                    cmd.Parameters.AddWithValue("b", Observer) : cmd.Parameters.AddWithValue("o", Place)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Show()
            ' The module-selection command replaces Main.Page, and IsType both asserts the page
            ' type and casts it.
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Gruppenansicht)
            Dim Page = Assert.IsType(Of ctlGruppe)(Main.Page)
            Dim G = Field(Of Gruppenbeobachtung)(Page, "Gruppenbeobachtung")
            ' A fresh group is started, then its head fields are filled with the observer's GUID
            ' as text, the date and the place before HasData and WriteDataToBeobachtung are
            ' checked.
            Page.Group_AddNew()
            Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtBeobachter").Value = Observer.ToString
            Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtDatum").Value = "01.05.2024"
            Page.Set_GUID_Ort(Place.ToString)
            Assert.True(G.HasData)
            ' WriteDataToBeobachtung runs before the loop, whose dialogs are each handed
            ' G.BeobachtungGroupBasis.
            Assert.True(G.WriteDataToBeobachtung)
            Dim App = Page.Application
            For Each Art In {1001, 1002}
                ' A new dialog is made for each species. Its properties are set after InitControl
                ' and before LoadData, and the species ID is typed into txtArt as text.
                Using Dlg As New DevEx.frmEditGruppenbeobachtung
                    Dlg.Application = App
                    Dlg.InitControl()
                    Dlg.BeobachtungGroupBasis = G.BeobachtungGroupBasis
                    Dlg.New_ID_Kategorie = clsEnums.eKategorie.Amphibien_Reptilien
                    Dlg.GUID_Daten = ""
                    CallPrivate(Dlg, "LoadData", False) ' what the dialog does when shown
                    Field(Of NORNERIO.Standard.Controls.FilterTextBox)(Dlg, "txtArt").Value = Art.ToString
                    ' The OK handler is called directly instead of showing the dialog modally, and
                    ' the test expects it to leave DialogResult set to OK.
                    CallPrivate(Dlg, "FormFooter_OKButtonClick")
                    Assert.Equal(DialogResult.OK, Dlg.DialogResult)
                End Using
            Next
            ' RefreshData reloads the page so that G.GUID_Daten lists the observations now stored
            ' for the group, which should be two.
            Page.RefreshData()
            Assert.Equal(2, G.GUID_Daten.Count)

            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Reads the group's rows straight from the database, ordered by ID_Art so the
                ' species check can compare against {1001, 1002} in a fixed order.
                Using cmd As New NpgsqlCommand("SELECT ID_Art, GUID_Ort, GUID_Beobachter, Datum FROM tblDaten WHERE GUID_Group = @g ORDER BY ID_Art", c)
                    cmd.Parameters.AddWithValue("g", Guid.Parse(Page.GUID_Group))
                    Dim Rows As New List(Of Object())
                    Using r = cmd.ExecuteReader
                        ' Dim v(3) allocates four slots, indices 0 to 3, one per selected column.
                        ' A new array for each row keeps earlier rows from being overwritten.
                        While r.Read : Dim v(3) As Object : r.GetValues(v) : Rows.Add(v) : End While
                    End Using
                    Assert.Equal({1001, 1002}, Rows.Select(Function(v) CInt(v(0))).ToArray)
                    For Each v In Rows
                        ' GUIDs are compared through Guid.Parse of the text and the date through
                        ' .Date, so the checks hold whether the provider returns Guid or text and
                        ' whatever the time part is.
                        Assert.Equal(Place, Guid.Parse(v(1).ToString))
                        Assert.Equal(Observer, Guid.Parse(v(2).ToString))
                        Assert.Equal(New DateTime(2024, 5, 1), CDate(v(3)).Date)
                    Next
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Gruppenansicht › "Beobachtung hinzufügen" opens the group's observation dialog as fast as the
    ' other dialogs (the count field and the layout resized each other for many minutes while it was shown).
    <Fact>
    Public Sub Gruppenansicht_BeobachtungHinzufuegen_OpensWithinSeconds()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Dim Observer = Guid.NewGuid, Place = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1);" &
                                               "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("b", Observer) : cmd.Parameters.AddWithValue("o", Place)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Gruppenansicht)
            Dim Page = Assert.IsType(Of ctlGruppe)(Main.Page)
            Dim G = Field(Of Gruppenbeobachtung)(Page, "Gruppenbeobachtung")
            Page.Group_AddNew()
            Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtBeobachter").Value = Observer.ToString
            Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtDatum").Value = "01.05.2024"
            Page.Set_GUID_Ort(Place.ToString)
            ' Seen stays Nothing unless the timer finds the dialog visible. The stopwatch starts
            ' before the command, so it covers everything until the dialog is answered and the
            ' command returns.
            Dim Seen As Form = Nothing
            Dim Watch = Stopwatch.StartNew
            ' The Windows Forms timer ticks on the UI thread, so it runs inside the dialog's
            ' message loop while the command waits on it. Every 200 ms it looks for a visible
            ' observation dialog, stops itself and sets DialogResult to Cancel, which closes a
            ' modal form and lets the command return.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       Seen = Application.OpenForms.OfType(Of DevEx.frmEditGruppenbeobachtung).FirstOrDefault(Function(x) x.Visible)
                                       If Seen Is Nothing Then Return
                                       t.Stop()
                                       Seen.DialogResult = DialogResult.Cancel
                                   End Sub
                t.Start()
                ' cMenu_Eingabe_Amphibien is the ribbon command that opens the dialog on this
                ' page, and RunRibbonCommand must report True.
                Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Eingabe_Amphibien))
            End Using
            Assert.NotNull(Seen)
            ' Passing needs the dialog to have appeared and the whole round trip to take at most
            ' 30 seconds.
            Assert.InRange(Watch.Elapsed.TotalSeconds, 0, 30)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the ShortcutBar's "new group" command shows the Gruppenansicht page with a new, empty group.
    <Fact>
    Public Sub ShortcutBar_NewGroup_ShowsGruppenansichtWithNewGroup()
        ' Start takes Cs ByRef. A literal passed there hands it a temporary, so the connection
        ' string is discarded, since this test seeds nothing.
        Dim Main = Start("")
        Try
            Main.Show()
            ' The command ID is put in the Tag of a menu item, which is passed as the sender to
            ' the navigator's private Menu_Clicked handler with the usual event-handler signature.
            Dim Command As New ToolStripMenuItem With {.Tag = CInt(clsEnums.eMenuConstants.cmd_Page_Eingabe_NewGroup)}
            CallPrivate(Main.Navigator, "Menu_Clicked", Command, EventArgs.Empty)
            Dim Page = Assert.IsType(Of ctlGruppe)(Main.Page)
            Assert.Equal(ShortcutBar.eModule.Gruppenansicht, Main.Navigator.SelectedPage)
            ' The page must hold a new group, not merely be shown.
            Assert.True(Page.Group_IsNew)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>Opens the Gruppenansicht with a new group whose head data (observer, date) is entered; one species and one place are in the database.</summary>
    Private Shared Function NewGroup(Main As frmMain, Cs As String, Place As Guid) As ctlGruppe
        ' The observer's GUID is only typed into txtBeobachter, so it stays local. The place GUID
        ' comes from the caller, and the place row gets ID_Ort 1.
        Dim Observer = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @a, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1);" &
                                           "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Visible) VALUES (@b, 7, 'Erika Muster', 1);" &
                                           "INSERT INTO tblGeometrie (ID_Ort, GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (1, @o, 'Teich am Wald', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Observer) : cmd.Parameters.AddWithValue("o", Place)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Main.Show()
        Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Gruppenansicht)
        Dim Page = Assert.IsType(Of ctlGruppe)(Main.Page)
        Dim G = Field(Of Gruppenbeobachtung)(Page, "Gruppenbeobachtung")
        ' The place is left unset here: the place-search test chooses it through the dialog, while
        ' OneObservation sets it with Set_GUID_Ort.
        Page.Group_AddNew()
        Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtBeobachter").Value = Observer.ToString
        Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtDatum").Value = "01.05.2024"
        Return Page
    End Function

    ''' <summary>Runs a click that shows a modal dialog of type T; Answer works the shown dialog (and closes it). Returns whether it was shown.</summary>
    Private Shared Function WithDialog(Of T As Form)(Click As Action, Answer As Action(Of T)) As Boolean
        ' The timer starts before Click because a modal dialog keeps Click from returning until it
        ' is closed; the ticks then fire inside the dialog's message loop. Answer must close the
        ' dialog, or Click never returns. If Click returns without the dialog ever being seen
        ' visible, Seen stays Nothing and False is returned.
        Dim Seen As T = Nothing
        Using Tm As New Timer With {.Interval = 200}
            AddHandler Tm.Tick, Sub()
                                    Seen = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                    If Seen Is Nothing Then Return
                                    ' Stopping before Answer keeps a later tick from answering the
                                    ' same dialog again while Answer pumps messages itself, as the
                                    ' place-search answer does with DoEvents.
                                    Tm.Stop()
                                    Answer(Seen)
                                End Sub
            Tm.Start()
            Click()
        End Using
        Return Seen IsNot Nothing
    End Function

    ' Job: Gruppenansicht › the place's "…" button opens the place search; the place chosen there becomes
    ' the group's place (the entries of the group view's menus ran no command before).
    <Fact>
    Public Sub Gruppenansicht_OrtSuchen_ChosenPlaceBecomesGroupPlace()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Dim Place = Guid.NewGuid
            Dim G = Field(Of Gruppenbeobachtung)(NewGroup(Main, Cs, Place), "Gruppenbeobachtung")
            Dim Ort = Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtOrtsbezeichnung")
            ' The first visible ButtonEdit inside the Eingabe control is taken as the place field,
            ' and its first button as the "…" button.
            Dim Feld = Ort.Controls.OfType(Of DevExpress.XtraEditors.ButtonEdit).First(Function(b) b.Visible)   ' the field with its "…" button
            Assert.True(Feld.Properties.Buttons(0).Visible)
            ' PerformClick with that button raises the editor's button handling as a user click
            ' would, which opens the place search. The answer selects the first result and applies
            ' it.
            Assert.True(WithDialog(Of frmSearchOrte)(Sub() Feld.PerformClick(Feld.Properties.Buttons(0)),
                                                     Sub(F)
                                                         ' The search form keeps its grid in a non-public
                                                         ' instance property, which is read by reflection.
                                                         Dim Grid = CType(F.GetType.GetProperty("GridGroupingControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F), NORNERIO.Standard.Controls.GridGroupingEx)
                                                         ' Waits up to 50 × 100 ms = 5 s for the grid to
                                                         ' fill, pumping messages with DoEvents so that
                                                         ' results arriving after the form became visible
                                                         ' still show up. If the grid stays empty, Records(0)
                                                         ' throws.
                                                         For i = 1 To 50
                                                             If Grid.Table.Records.Count > 0 Then Exit For
                                                             Application.DoEvents() : Threading.Thread.Sleep(100)
                                                         Next
                                                         Grid.Table.Records(0).SetSelected(True)
                                                         CallPrivate(F, "FormFooter_ApplyButtonClick")
                                                     End Sub))
            ' Both the group's GUID_Ort and the text shown in the field must now reflect the
            ' chosen place.
            Assert.Equal(Place, Guid.Parse(G.GUID_Ort))
            Assert.Equal("Teich am Wald", Ort.Value)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>A new group in the Gruppenansicht with one observation, shown in the group's list and selected (culture de-DE).</summary>
    Private Shared Function OneObservation(Main As frmMain, Cs As String) As Gruppenbeobachtung
        ' Callers switch the culture to de-DE before this, because NewGroup types the date in
        ' day.month.year form.
        Dim Place = Guid.NewGuid
        Dim Page = NewGroup(Main, Cs, Place)
        Dim G = Field(Of Gruppenbeobachtung)(Page, "Gruppenbeobachtung")
        Page.Set_GUID_Ort(Place.ToString)
        ' The head data is written into the group before the dialog is handed
        ' G.BeobachtungGroupBasis.
        Assert.True(G.WriteDataToBeobachtung)
        Using Dlg As New DevEx.frmEditGruppenbeobachtung   ' one observation, added as in Gruppenansicht_GroupWithTwoSpecies_IsStored
            Dlg.Application = Page.Application
            Dlg.InitControl()
            Dlg.BeobachtungGroupBasis = G.BeobachtungGroupBasis
            Dlg.New_ID_Kategorie = clsEnums.eKategorie.Amphibien_Reptilien
            Dlg.GUID_Daten = ""
            CallPrivate(Dlg, "LoadData", False)
            Field(Of NORNERIO.Standard.Controls.FilterTextBox)(Dlg, "txtArt").Value = "1001"
            CallPrivate(Dlg, "FormFooter_OKButtonClick")
        End Using
        G.RefreshList(True)   ' as ctlGruppe.Beobachtung_AddNew does after the dialog's OK
        ' Exactly one row is expected. It is selected so that the row-menu commands in the tests
        ' act on that observation.
        Dim Grid = Field(Of NORNERIO.Standard.Controls.GridGroupingEx)(G, "GridGroupingControl")
        Assert.Equal(1, Grid.Table.Records.Count)
        Grid.Table.Records(0).SetSelected(True)
        Return G
    End Function

    ''' <summary>The entry of the group list's row menu (or one of its submenus) with the given text.</summary>
    Private Shared Function ListMenuItem(G As Gruppenbeobachtung, Text As String) As ToolStripMenuItem
        ' Collects the top-level entries of the grid's context menu and then their direct submenu
        ' entries. Deeper levels are not searched, Text must match exactly, and First throws if
        ' nothing matches.
        Dim Items = Field(Of NORNERIO.Standard.Controls.GridGroupingEx)(G, "GridGroupingControl").ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).ToList
        ' The inner ToList materializes the submenu entries before AddRange, so Items is not
        ' enumerated while it is being extended.
        Items.AddRange(Items.SelectMany(Function(i) i.DropDownItems.OfType(Of ToolStripMenuItem)).ToList)
        Return Items.First(Function(i) i.Text = Text)
    End Function

    ' Job: Gruppenansicht › right click on an observation of the list › "Korrektureintrag hinzufügen" opens
    ' the correction entry's editor for the selected observation.
    <Fact>
    Public Sub Gruppenansicht_ListKorrektureintrag_OpensEditorForSelectedRow()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim G = OneObservation(Main, Cs)
            Dim Grid = Field(Of NORNERIO.Standard.Controls.GridGroupingEx)(G, "GridGroupingControl")
            ' Only top-level entries are searched here, so this entry must sit directly in the row
            ' menu.
            Dim Item = Grid.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Korrektureintrag hinzufügen")
            Dim Rows As List(Of String) = Nothing
            Assert.True(WithDialog(Of frmEditKorrekturElement)(Sub() Item.PerformClick(),
                                                               Sub(F)
                                                                   ' The GUIDs are copied into a new list before Close,
                                                                   ' so the check below does not depend on the closed
                                                                   ' form.
                                                                   Rows = New List(Of String)(F.GUIDs_Daten)
                                                                   F.Close()
                                                               End Sub))
            ' Compared as Guid values, so casing or format differences in the strings do not
            ' matter. The editor must carry exactly the one selected observation.
            Assert.Equal({Guid.Parse(G.GUID_Daten(0))}, Rows.Select(Function(x) Guid.Parse(x)).ToArray)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Gruppenansicht › right click on an observation › "Literatureintrag hinzufügen (Beobachtung)" › a
    ' literature chosen and OK: the observation is linked to it (tblLiteraturMapping), as the Liste's same command does;
    ' its free-text Quelle stays empty.
    <Fact>
    Public Sub Gruppenansicht_ListLiteratureintrag_LinksChosenLiterature()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim Lit = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblLiteratur (ID_Literatur, GUID_Literatur, Titel, Autor) VALUES (1, @l, 'Amphibien am Teich', 'Muster')", c)
                    cmd.Parameters.AddWithValue("l", Lit) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Dim G = OneObservation(Main, Cs)
            Dim Daten = Guid.Parse(G.GUID_Daten(0))
            Assert.True(WithDialog(Of NORNERIO.Standard.Components.Forms.DevEx.frmListSearch)(Sub() ListMenuItem(G, "Literatureintrag hinzufügen (Beobachtung)").PerformClick(),
                                                                                            Sub(F)
                                                                                                ' The grid is fetched through reflection and held as
                                                                                                ' Object, so SelectRow is a late-bound call resolved
                                                                                                ' at run time.
                                                                                                Dim View As Object = F.GetType.GetProperty("DataGridView", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(F)
                                                                                                View.SelectRow(0)
                                                                                                CallPrivate(F, "OKButtonClick")
                                                                                            End Sub))
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' One query returns both checks as text: the mapping count, a slash, then Quelle
                ' with NULL turned into ''. One mapping and no Quelle gives "1/", while two
                ' mappings and a Quelle of 'Buch' would give "2/Buch".
                Using cmd As New NpgsqlCommand("SELECT (SELECT COUNT(*) FROM tblLiteraturMapping WHERE GUID_Daten=@g AND GUID_Literatur=@l) || '/' || COALESCE((SELECT Quelle FROM tblDaten WHERE GUID_Daten=@g), '')", c)
                    cmd.Parameters.AddWithValue("g", Daten) : cmd.Parameters.AddWithValue("l", Lit)
                    Assert.Equal("1/", CStr(cmd.ExecuteScalar))
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Gruppenansicht › right click on the list › "Spaltenkonfiguration" › a column ticked and OK: the list
    ' shows the column, and a group list opened anew (as after a restart) shows it too.
    <Fact>
    Public Sub Gruppenansicht_Spaltenkonfiguration_TickedColumnIsShown()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ' The stored column setting is read before the test and put back in Finally. Chr(0) is
        ' passed as the default for when no value is stored, and in that case the setting is
        ' deleted instead of rewritten.
        Dim Reg = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
        Dim Saved = Reg.Get34uFormSetting(Title, "UserControls.Gruppenbeobachtung", "Columns", Chr(0))
        Try
            Dim G = OneObservation(Main, Cs)
            Dim Grid = Field(Of NORNERIO.Standard.Controls.GridGroupingEx)(G, "GridGroupingControl")
            ' Ringnummer must start hidden so that the check after OK shows a change.
            Assert.False(Grid.TableDescriptor.VisibleColumns.Contains("Ringnummer"))
            Assert.True(WithDialog(Of frmColumnSelection)(Sub() ListMenuItem(G, "Spaltenkonfiguration").PerformClick(),
                                                          Sub(F)
                                                              ' The selection dialog lists one row per column,
                                                              ' with the name in Spalte and a Sichtbar cell.
                                                              ' Ticking the Ringnummer row and calling the OK
                                                              ' handler applies the choice.
                                                              Dim Rows = Field(Of DataGridView)(F, "DataGridView").Rows.Cast(Of DataGridViewRow)
                                                              Rows.First(Function(r) CStr(r.Cells("Spalte").Value) = "Ringnummer").Cells("Sichtbar").Value = True
                                                              CallPrivate(F, "FormFooter_OKButtonClick")
                                                          End Sub))
            Assert.True(Grid.TableDescriptor.VisibleColumns.Contains("Ringnummer"))
            ' A second control, built from scratch for the same group, reads the layout again on
            ' RefreshList. Seeing the column there shows the setting was stored, not only applied
            ' to the open grid.
            Dim Anew As New Gruppenbeobachtung With {.Application = Main.Application, .GUID_Group = G.GUID_Group}
            Anew.RefreshList(True)
            Assert.True(Field(Of NORNERIO.Standard.Controls.GridGroupingEx)(Anew, "GridGroupingControl").TableDescriptor.VisibleColumns.Contains("Ringnummer"))
            Anew.Dispose()
        Finally
            If Saved = Chr(0) Then Reg.Delete34uFormSetting(Title, "UserControls.Gruppenbeobachtung", "Columns") Else Reg.Save34uFormSetting(Title, "UserControls.Gruppenbeobachtung", "Columns", Saved)
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
