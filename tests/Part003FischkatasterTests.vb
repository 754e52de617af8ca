' These tests drive the Fischkataster module page against a fresh database for each test, set up
' by Start. They seed observers, water bodies and species with SQL, open the page through the menu
' or ShowModule, fill fields found with Find, and call AddNewAufnahme, Store and Cancel on the
' page. The catch and by-catch forms are built directly and attached to the page's current
' Aufnahme. Each is confirmed by invoking its private OK handler through reflection. Results are
' then read back from tblAufnahme and tblDaten, using the stored record's GUID as the group key.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the Fischkataster module page (ctlFischkataster with 009 Fischkataster) in the main window.</summary>
Public Class Part003FischkatasterTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (as Part003BatBasePageTests).</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        ' The random suffix keeps every run on a database of its own, which is copied from the
        ' project template on the server's base connection.
        Dim Name = "mbcs_p003fk_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The new connection string keeps the server and credentials and changes only the
        ' database, so seeding and checks hit the same copy the session uses.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS makes this step harmless when the template already has the table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The ini in the temporary application folder gives the session its connection string with
        ' the NPGSQL provider prefix.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        ' The flag values found in the key are captured first, so they can be put back after
        ' startup.
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                ' Finally runs after StartSession returns, so the flags and the temporary folder
                ' only exist for the duration of startup.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A flag that did not exist before is removed without error if it is already
                    ' gone, and an existing flag gets its earlier value back.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>The field of the page itself, not the one of the same name in its default-values panel.</summary>
    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        ' Controls.Find with True returns every matching control in nested containers, and First
        ' takes the first one that is not inside the defaults panel. If every match is inside that
        ' panel, First throws.
        Return CType(Parent.Controls.Find(Name, True).First(Function(c) Not IsInDefaults(c)), T)
    End Function

    ''' <summary>
    ''' This walks up the Parent chain, starting with the control itself, and returns True as soon
    ''' as one of them is a Fischkataster_Standardwerte. It returns False once it runs past the
    ''' top-level parent.
    ''' </summary>
    Private Shared Function IsInDefaults(c As Control) As Boolean
        Do While c IsNot Nothing
            If TypeOf c Is NORNERIO.MultiBaseCS.UserControls.Fischkataster_Standardwerte Then Return True
            c = c.Parent
        Loop
        Return False
    End Function

    ' Jobs: the Fischkataster module selection shows the page; a new fishing record (water body, date, fisher)
    ' is saved through the page and loaded again from the database; then its catch and by-catch are entered.
    <Fact>
    Public Sub Fischkataster_NewFishingWithCatchAndBycatch_IsStoredAndLoadedAgain()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            ' The water body is given WGS84 coordinates. The refusal test shows that a fishing
            ' needs a water body together with a coordinate.
            Dim Fischer = Guid.NewGuid, Bach = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Befischer', 0, 1);" &
                                               "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@o, 1, 'Mühlenbach', 0, 0, 0, 1, 8.5, 52.1)", c)
                    cmd.Parameters.AddWithValue("b", Fischer) : cmd.Parameters.AddWithValue("o", Bach)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            ' Menu_Clicked is called with the menu constant directly, without going through a menu
            ' item.
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Fischkataster)
            Dim Page = Assert.IsType(Of ctlFischkataster)(Main.Page)
            ' Find skips the defaults panel's control of the same name, so this is the page's own
            ' Fischkataster.
            Dim Kataster = Find(Of NORNERIO.MultiBaseCS.UserControls.Fischkataster)(Page, "Fischkataster")

            Page.AddNewAufnahme()
            Assert.True(Page.Aufnahme_IsNew)
            ' The water body is set by its GUID string instead of by typing its name.
            Kataster.Set_GUID_Ort(Bach.ToString)
            Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtDatumBefischung").Value = "01.05.2024"
            ' The fisher field takes the observer's GUID as its value.
            Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Kataster, "txtBefischer").Value = Fischer.ToString
            Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtAbschnitt").Value = "Abschnitt 3"
            Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtDatumGenehmigung").Value = "01.04.2024"
            Dim Fehler As String = ""
            ' Store returns True on success and otherwise fills Fehler with the reasons, which the
            ' assert then shows as its message.
            Assert.True(Page.Store(True, Fehler), Fehler)
            ' The GUID of the stored record is kept. It is used to check the reload after Cancel,
            ' and later it is the GUID_Group of the catch and by-catch rows.
            Dim Stored = Kataster.GUID_Aufnahme

            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Exactly one record for this water body and section shows the fishing was written
                ' once, with the Aufnahmetyp that the catch query below repeats as ID_AddIn.
                Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblAufnahme WHERE ID_Aufnahmetyp=24 AND GUID_Ort=@o AND Abschnitt='Abschnitt 3'", c)
                    cmd.Parameters.AddWithValue("o", Bach)
                    Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
                End Using
            End Using

            ' A new blank record, cancelled, brings the stored one back from the database.
            Page.AddNewAufnahme()
            ' The new blank record clears the water body field.
            Assert.Equal("", Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtGewaesser").Value)
            ' Cancel returns True and discards the blank record. The same GUID, water body name
            ' and section afterwards show that the stored fishing was read back from the database.
            Assert.True(Page.Cancel())
            Assert.Equal(Guid.Parse(Stored), Guid.Parse(Kataster.GUID_Aufnahme))
            Assert.Equal("Mühlenbach", Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtGewaesser").Value)
            Assert.Equal("Abschnitt 3", Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtAbschnitt").Value)
            ' An emptied approval date is stored as none.
            Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtDatumGenehmigung").Value = ""
            ' Storing again after emptying the approval date must still succeed, and the query
            ' then finds a record for the water body with DatumGenehmigung NULL.
            Assert.True(Page.Store(True, Fehler), Fehler)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblAufnahme WHERE GUID_Ort=@o AND DatumGenehmigung IS NULL", c)
                    cmd.Parameters.AddWithValue("o", Bach)
                    Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
                End Using
            End Using

            ' Job: a species' catch by length classes, entered in the catch form the page opens: with boundary
            ' length 10, class 5 counts as juvenile and class 12 as adult, stored as two records of the fishing.
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '2.0.0.2001', 'Salmo trutta', 'Bachforelle', 2)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            End Using
            ' Application is set in the initializer. Then, in this order, write protection is
            ' lifted, the page's Aufnahme is attached, the species is set, the form is refreshed,
            ' and it is shown before its fields are filled.
            Using Frm As New frmEditFischkataster With {.Application = Main.Application}
                Frm.IsWriteProtected = False
                Frm.Aufnahme = Kataster.Aufnahme
                Frm.SetData(2001)
                Frm.RefreshForm(False)
                Frm.Show()
                ' The boundary length 10 decides the outcome: class 5 is below it and class 12 is
                ' not, so the two counts go into separate records.
                Find(Of NORNERIO.Standard.Controls.Eingabe)(Frm, "txtGrenzlaenge").Value = "10"
                Find(Of NORNERIO.Standard.Controls.Eingabe)(Frm, "txtAnzahl_05").Value = "3"
                Find(Of NORNERIO.Standard.Controls.Eingabe)(Frm, "txtAnzahl_12").Value = "2"
                ' The private OK handler is invoked by reflection with no arguments. If the method
                ' is renamed, GetMethod returns Nothing and Invoke throws.
                GetType(frmEditFischkataster).GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Frm, Nothing)
                Assert.Equal(DialogResult.OK, Frm.DialogResult)
            End Using
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The catch rows are found through the fishing's GUID as GUID_Group. Ordering by
                ' ID_Einheit makes the list order fixed for the comparison.
                Using cmd As New NpgsqlCommand("SELECT ID_Einheit, Anzahl_Min FROM tblDaten WHERE GUID_Group=@a AND ID_Art=2001 AND ID_AddIn=24 ORDER BY ID_Einheit", c)
                    cmd.Parameters.AddWithValue("a", Guid.Parse(Stored))
                    Dim Rows As New List(Of String)
                    Using r = cmd.ExecuteReader()
                        While r.Read() : Rows.Add(r(0).ToString & ":" & r(1).ToString) : End While
                    End Using
                    ' Each entry has the form unit:count. The two rows hold the 2 from class 12
                    ' and the 3 from class 5.
                    Assert.Equal({"8:2", "9:3"}, Rows)
                End Using
            End Using

            ' Job: a by-catch (here a crayfish) entered in the by-catch form is stored as a by-catch record of the fishing.
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2002, @g, '5.0.0.2002', 'Astacus astacus', 'Edelkrebs', 5)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Using Frm As New frmEditFischkatasterBeifang With {.Application = Main.Application}
                Frm.IsWriteProtected = False
                Frm.Aufnahme = Kataster.Aufnahme
                Frm.SetData("", 2002)
                Frm.RefreshForm(False)
                Frm.Show()
                ' Only the total count is filled, and 4 is the value the query below expects.
                Find(Of NORNERIO.Standard.Controls.Eingabe)(Frm, "txtAnzahlGesamt").Value = "4"
                GetType(frmEditFischkatasterBeifang).GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Frm, Nothing)
                Assert.Equal(DialogResult.OK, Frm.DialogResult)
            End Using
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The by-catch row is told apart from the catch rows of the same fishing by
                ' ID_AddIn 26, compared with 24 for the catch. ExecuteScalar reads the first
                ' column of the first row.
                Using cmd As New NpgsqlCommand("SELECT Anzahl_Min FROM tblDaten WHERE GUID_Group=@a AND ID_Art=2002 AND ID_AddIn=26", c)
                    cmd.Parameters.AddWithValue("a", Guid.Parse(Stored))
                    Assert.Equal(4, CInt(cmd.ExecuteScalar()))
                End Using
            End Using
            ' The page's list of the fishing shows the adult, juvenile and by-catch records.
            Kataster.RefreshList(True)
            Dim Grid = Find(Of NORNERIO.Standard.Controls.GridGroupingEx)(Kataster, "GridGroupingDaten")
            ' The three records are the two catch rows and the one by-catch row.
            Assert.Equal(3, Grid.Table.Records.Count)

        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Rule: a new fishing needs a water body (and with it a coordinate) and a date; storing without them is
    ' refused with the reasons and writes nothing.
    <Fact>
    Public Sub Fischkataster_NewFishingWithoutWaterBody_IsRefused()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            ' ShowModule opens the page through the shortcut bar's module enum instead of the
            ' menu.
            Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Fischkataster)
            Dim Page = Assert.IsType(Of ctlFischkataster)(Main.Page)
            ' Nothing is filled after the new record, so the water body, its coordinate and the
            ' date are all missing.
            Page.AddNewAufnahme()
            Dim Fehler As String = ""
            ' The refused Store gathers all three reasons in Fehler, not just the first one it
            ' finds.
            Assert.False(Page.Store(True, Fehler))
            Assert.Contains("Gewässer", Fehler)
            Assert.Contains("Koordinate", Fehler)
            Assert.Contains("Datum", Fehler)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblAufnahme", c)
                    ' The count covers the whole table and must be zero, so the template copy
                    ' holds no records and the refused Store added none.
                    Assert.Equal(0L, CLng(cmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the quality chosen in the catch form for a new record of a fishing is stored (each read of the record set the
    ' quality back to the default of the settings, so the chosen one was lost when stored).
    <Fact>
    Public Sub Fischkataster_CatchWithChosenQuality_StoresThatQuality()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            Dim Fischer = Guid.NewGuid, Bach = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Befischer', 0, 1);" &
                                               "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@o, 1, 'Mühlenbach', 0, 0, 0, 1, 8.5, 52.1);" &
                                               "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '2.0.0.2001', 'Salmo trutta', 'Bachforelle', 2)", c)
                    cmd.Parameters.AddWithValue("b", Fischer) : cmd.Parameters.AddWithValue("o", Bach) : cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Fischkataster)
            Dim Page = Assert.IsType(Of ctlFischkataster)(Main.Page)
            Dim Kataster = Find(Of NORNERIO.MultiBaseCS.UserControls.Fischkataster)(Page, "Fischkataster")
            Page.AddNewAufnahme()
            Kataster.Set_GUID_Ort(Bach.ToString)
            Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtDatumBefischung").Value = "01.05.2024"
            Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Kataster, "txtBefischer").Value = Fischer.ToString
            Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtAbschnitt").Value = "Abschnitt 3"
            Find(Of NORNERIO.Standard.Controls.Eingabe)(Kataster, "txtDatumGenehmigung").Value = "01.04.2024"
            Dim Fehler As String = ""
            Assert.True(Page.Store(True, Fehler), Fehler)
            Dim Stored = Kataster.GUID_Aufnahme

            ' A quality other than the default that the settings give a new record.
            Dim Vorgabe = Main.Application.NetObjects.Registry.Get34uFormSetting(Main.Application.Version.AppTitle, "UserControls.Fischkataster", "Default_Qualitaet", "0")
            ' This picks a quality that differs from the default: 6 when the default is "5", and 5
            ' for anything else. For example, the fallback "0" gives 5.
            Dim Qualitaet = If(Vorgabe.Trim = "5", 6, 5)
            Using Frm As New frmEditFischkataster With {.Application = Main.Application}
                Frm.IsWriteProtected = False
                Frm.Aufnahme = Kataster.Aufnahme
                Frm.SetData(2001)
                Frm.RefreshForm(False)
                Frm.Show()
                Find(Of NORNERIO.Standard.Controls.Eingabe)(Frm, "txtGrenzlaenge").Value = "10"
                Find(Of NORNERIO.Standard.Controls.Eingabe)(Frm, "txtAnzahl_12").Value = "2"
                ' Only class 12 has a count, so the fishing gets a single catch row, and that row
                ' should carry the chosen quality.
                Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Frm, "txtQualitaet").Value = CStr(Qualitaet)
                GetType(frmEditFischkataster).GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Frm, Nothing)
                Assert.Equal(DialogResult.OK, Frm.DialogResult)
            End Using
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' The query reads the quality of the catch row found through the fishing's GUID,
                ' and it must match the value chosen above rather than the settings default.
                Using cmd As New NpgsqlCommand("SELECT ID_Qualitaet FROM tblDaten WHERE GUID_Group=@a AND ID_Art=2001 AND ID_AddIn=24", c)
                    cmd.Parameters.AddWithValue("a", Guid.Parse(Stored))
                    Assert.Equal(Qualitaet, CInt(cmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
