Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 001: the wizard that edits many observations at once (DevEx.frmAssiBeobachtungenEdit), opened from the module Liste.</summary>
Public Class Part001BeobachtungenEditTests

    ''' <summary>Starts the main program on a new database (as Part003ListeTests does); Cs is that database.</summary>
    Private Shared Function StartMain(ByRef Cs As String) As frmMain
        Dim Name = "mbcs_p001be_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    ' Job: two observations selected in the list, the list's wizard sets their count; the third keeps its count.
    ' The count is the one the list shows (Anzahl_Min).
    <Fact>
    Public Sub Wizard_FromList_SetsCountOfTheTwoSelectedObservations()
        Dim Main As frmMain = Nothing
        Try
            Dim Rows = EditTwoInList(Main, Nothing, clsEnums.eEditDataField.Anzahl,
                                     Sub(Wiz)
                                         Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "txtEingabe_Wert").Value = "7"
                                         Dim Start = Find(Of Button)(Wiz, "cmdStart")
                                         ' The button is drawn inside its layout (rows of the hidden field groups close up).
                                         Assert.True(Start.Visible AndAlso Start.Parent.ClientRectangle.Contains(Start.Bounds), Start.Bounds.ToString)
                                     End Sub)
            ' The list, reloaded after the edit, shows the new count.
            Assert.Equal({"7", "7", "1"}, Rows.Select(Function(r) r.GetValue("Anzahl_Min").ToString).ToArray)
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: a field picked with the mouse in the wizard's field list (the list sets it, then closes) shows
    ' the value field for it.
    <Fact>
    Public Sub Wizard_FieldPickedInItsList_ShowsTheValueField()
        Dim Main As frmMain = Nothing
        Try
            Dim Cs As String = Nothing
            Main = StartMain(Cs)
            Main.Show()
            Dim G = {Guid.NewGuid, Guid.NewGuid}
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                For Each g1 In G
                    Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art, Anzahl_Min) VALUES (@g, 1, 1)", c)
                        cmd.Parameters.AddWithValue("g", g1) : cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
            Main.ShowModule(ShortcutBar.eModule.Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Page)   ' the Liste loads and counts when opened
            Dim Wiz = CType(GetType(ctlListe).GetProperty("frmAssiBeobachtungenEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Page), NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiBeobachtungenEdit)
            Wiz.GUID_Daten_Filter = Nothing
            Wiz.GUID_Daten_SelectedEntrys = G.Select(Function(g1) g1.ToString).ToList
            Wiz.EditDataField_Init = clsEnums.eEditDataField.None
            Wiz.Show(Main)
            Application.DoEvents()
            Wiz.DataSourceModus = clsEnums.eDataSourceMode.SelectedEntrys
            Find(Of NORNERIO.Standard.Controls.DevEx.WizardEx)(Wiz, "WizardControl").Weiter()
            Dim Field = Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "cboField")
            Dim Box = Field.Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single().Controls.OfType(Of ComboBox)().Single()
            Box.DroppedDown = True
            Box.SelectedIndex = Box.Items.Cast(Of Object).Select(Function(i) i.ToString).ToList.IndexOf("Anzahl")
            Box.DroppedDown = False
            Dim Wert = Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "txtEingabe_Wert")
            Assert.True(Wert.Visible AndAlso Not Wert.IsReadOnly)
            Wiz.Close()
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' The stored date is the German day.month.year the wizard's date field holds; a field with no column of
    ' its own is refused with a message and writes nothing.
    <Fact>
    Public Sub SaveData_GermanDate_IsStored_FieldWithoutColumn_IsRefused()
        Dim Main As frmMain = Nothing
        Try
            Dim Cs As String = Nothing
            Main = StartMain(Cs)
            Dim G = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art) VALUES (@g, 1)", c)
                    cmd.Parameters.AddWithValue("g", G) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Dim Edit As New clsBeobachtungenEdit(Main.Application) With {.GUID_Daten = New List(Of String) From {G.ToString}}
            Assert.True(Edit.SaveData(clsEnums.eEditDataField.Datum, "05.03.2020"), String.Join("|", Edit.Errors))
            Assert.Equal(1, Edit.Count_Updated)
            Assert.False(Edit.SaveData(clsEnums.eEditDataField.Sonderkennzeichen, "X"))
            Assert.NotEmpty(Edit.Errors)
            Assert.Equal(0, Edit.Count_Updated)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("SELECT Datum FROM tblDaten WHERE GUID_Daten=@g", c)
                    cmd.Parameters.AddWithValue("g", G)
                    Assert.Equal(#2020-03-05#, CDate(cmd.ExecuteScalar))
                End Using
            End Using
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: two observations selected in the list, the wizard sets their date; the list's month and
    ' year columns (the stored Monat/Jahr) follow it, the third observation keeps its own.
    <Fact>
    Public Sub Wizard_FromList_DateSetsMonthAndYearOfTheTwoSelectedObservations()
        Dim Main As frmMain = Nothing
        Try
            Dim Rows = EditTwoInList(Main, Nothing, clsEnums.eEditDataField.Datum, Sub(Wiz) Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "txtEingabe_Wert").Value = "05.03.2020")
            Assert.Equal({"5.3.2020", "5.3.2020", "10.1.2019"}, Rows.Select(Function(r) CDate(r.GetValue("Datum")).ToString("d.M.yyyy")).ToArray)
            Assert.Equal({"3/2020", "3/2020", "1/2019"}, Rows.Select(Function(r) r.GetValue("Monat").ToString & "/" & r.GetValue("Jahr").ToString).ToArray)
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: the wizard's field "Geprüft" stores its date, checker and info text on the two selected
    ' observations.
    <Fact>
    Public Sub Wizard_FromList_GeprueftStoresDateCheckerAndText()
        Dim Main As frmMain = Nothing
        Try
            Dim User As String = Nothing, Cs As String = Nothing
            EditTwoInList(Main, Cs, clsEnums.eEditDataField.GeprueftAll,
                          Sub(Wiz)
                              User = Main.Application.User.GUID_User
                              Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "txtGeprueft_GeprueftAm").Value = "05.03.2020"
                              Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Wiz, "txtGeprueft_GeprueftDurch").Value = User
                              Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "txtGeprueft_GeprueftInfo").Value = "Beleg gesehen"
                          End Sub)
            Dim Stored As New List(Of String)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("SELECT to_char(Datum_GeprueftAm, 'DD.MM.YYYY') || '|' || GUID_GeprueftVon::text || '|' || Geprueft_Info FROM tblDaten WHERE Datum_GeprueftAm IS NOT NULL OR Geprueft_Info IS NOT NULL", c)
                    Using r = cmd.ExecuteReader
                        While r.Read : Stored.Add(r.GetString(0)) : End While
                    End Using
                End Using
            End Using
            Dim Expected = "05.03.2020|" & New Guid(User).ToString & "|Beleg gesehen"
            Assert.Equal({Expected, Expected}, Stored.ToArray)
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: a field the wizard offers beyond its first short lists is stored on the two selected observations
    ' in the column its change log names: Beobachter, Einheit and Geschlecht picked by name from their lists, "Anzahl (Maximum)"
    ' and "Länge Flügel" (tblDatenZusatz, its rows added) typed; Ersteller, no column by that name, in the entry page's
    ' GUID_Creator, picked from the users. The third observation keeps its value.
    <Theory>
    <InlineData(clsEnums.eEditDataField.Beobachter, "Muster, Max", "(SELECT Beobachter FROM tblBeobachter b WHERE b.GUID_Beobachter = d.GUID_Beobachter)")>
    <InlineData(clsEnums.eEditDataField.Einheit, "Exemplare", "(SELECT Einheit FROM tblEinheiten e WHERE e.ID_Einheit = d.ID_Einheit)")>
    <InlineData(clsEnums.eEditDataField.Anzahl_Max, "99", "d.Anzahl_Max::text")>
    <InlineData(clsEnums.eEditDataField.Fluegellaenge, "72", "z.LenFluegel::text")>
    <InlineData(clsEnums.eEditDataField.Ersteller, "Datenbankadministrator", "(SELECT UserName FROM tblUser u WHERE u.GUID_User = d.GUID_Creator)")>
    <InlineData(clsEnums.eEditDataField.Geschlecht, "weiblich", "(ARRAY['männlich', 'weiblich'])[z.ID_Geschlecht]")>
    Public Sub Wizard_FromList_StoresTheOfferedFieldInItsColumn(Field As clsEnums.eEditDataField, Typed As String, Stored As String)
        Dim Main As frmMain = Nothing
        Try
            Dim Cs As String = Nothing
            Dim Rows = EditTwoInList(Main, Cs, Field,
                                     Sub(Wiz)
                                         Dim List = Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Wiz, "txtFilterTextBox_Wert")
                                         If List.Visible Then List.Text = Typed Else Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "txtEingabe_Wert").Value = Typed
                                     End Sub)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Assert.Equal({Typed, Typed, ""}, Rows.Select(Function(r)
                                                                 Using cmd As New NpgsqlCommand("SELECT COALESCE(" & Stored & ", '') FROM tblDaten d LEFT JOIN tblDatenZusatz z ON z.GUID_Daten = d.GUID_Daten WHERE d.GUID_Daten = @g", c)
                                                                     cmd.Parameters.AddWithValue("g", New Guid(r.GetValue("GUID_Daten").ToString))
                                                                     Return CStr(cmd.ExecuteScalar)
                                                                 End Using
                                                             End Function).ToArray)
            End Using
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: on the two selected observations (all three with Einheit "Exemplare"), Einheit's list row
    ' "- keine Auswahl -" picked: the wizard asks "Feldwerte löschen?" as for a value left empty; Ja clears the unit
    ' of those two (no 0 stored), the third keeps its unit.
    <Fact>
    Public Sub Wizard_FromList_NoChoiceInAReferenceList_AsksAndClears()
        Dim Main As frmMain = Nothing
        Try
            Dim Cs As String = Nothing, Seen As New List(Of String)
            Dim Rows = EditTwoInList(Main, Cs, clsEnums.eEditDataField.Einheit,
                                     Sub(Wiz)
                                         Using c As New NpgsqlConnection(Cs)
                                             c.Open()
                                             Using cmd As New NpgsqlCommand("UPDATE tblDaten SET ID_Einheit = 1", c) : cmd.ExecuteNonQuery() : End Using
                                         End Using
                                         Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Wiz, "txtFilterTextBox_Wert").Text = "- keine Auswahl -"
                                     End Sub, Seen)
            Assert.Contains(Seen, Function(s) s.Contains("Feldwerte löschen?"))
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Assert.Equal({"", "", "1"}, Rows.Select(Function(r)
                                                            Using cmd As New NpgsqlCommand("SELECT COALESCE(ID_Einheit::text, '') FROM tblDaten WHERE GUID_Daten = @g", c)
                                                                cmd.Parameters.AddWithValue("g", New Guid(r.GetValue("GUID_Daten").ToString))
                                                                Return CStr(cmd.ExecuteScalar)
                                                            End Using
                                                        End Function).ToArray)
            End Using
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' On a new database with three observations (dated 10.01.2019), an observer and a unit, selects the first two in the list, runs the
    ''' list's wizard on them with Field (Fill types its values; Cs is the database) and returns the reloaded list's records, the
    ''' selected ones first; Seen gets the dialogs it answered.
    ''' </summary>
    Private Shared Function EditTwoInList(ByRef Main As frmMain, ByRef Cs As String, Field As clsEnums.eEditDataField, Fill As Action(Of Form), Optional Seen As List(Of String) = Nothing) As List(Of Syncfusion.Grouping.Record)
        If Seen Is Nothing Then Seen = New List(Of String)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                        Seen.Add(f.Text & ": " & String.Join(" ", FindAll(f).Select(Function(x) x.Text).Where(Function(t) t <> "")))
                                        ' The wizard asks "Feldwerte löschen?" before Geprüft's date (not a number); the user says yes.
                                        Dim Ja = FindAll(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text = "&Ja")
                                        If Ja IsNot Nothing Then Ja.PerformClick() Else f.Close()
                                    Next
                                End Sub
        Try
            Main = StartMain(Cs)
            Main.Show()
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                For i = 1 To 3
                    Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art, Anzahl_Min, Datum, Monat, Jahr) VALUES (@g, 1, 1, '2019-01-10', 1, 2019)", c)
                        cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
                    End Using
                Next
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter) VALUES (@g, 'Muster, Max'); INSERT INTO tblEinheiten (ID_Einheit, GUID_Einheit, Einheit) VALUES (1, @g, 'Exemplare')", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.ShowModule(ShortcutBar.eModule.Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Page)   ' the Liste loads and counts when opened
            Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
            Dim Grid = FindAll(Page).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Take(2))
            Dim Selected = Page.SelectedListItems_List
            Part003ListeTests.CountDone(FindAll(Page).OfType(Of Beobachtungen_List).First)
            Dim Wiz = CType(GetType(ctlListe).GetProperty("frmAssiBeobachtungenEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Page), NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiBeobachtungenEdit)
            Wiz.GUID_Daten_Filter = Nothing
            Wiz.GUID_Daten_SelectedEntrys = Selected
            Wiz.IsGroupModus = False
            Wiz.EditDataField_Init = clsEnums.eEditDataField.None
            Wiz.EditDataField_Locked = False
            Closer.Start()
            Wiz.Show(Main)
            Application.DoEvents()
            Wiz.DataSourceModus = clsEnums.eDataSourceMode.SelectedEntrys
            Find(Of NORNERIO.Standard.Controls.DevEx.WizardEx)(Wiz, "WizardControl").Weiter()
            Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Wiz, "cboField").Value = CStr(CInt(Field))
            Fill(Wiz)
            Find(Of Button)(Wiz, "cmdStart").PerformClick()
            Application.DoEvents()
            Dim Results = Find(Of DevExpress.XtraEditors.ListBoxControl)(Wiz, "lstResults").Items.Cast(Of Object).Select(Function(x) x.ToString).ToList
            Assert.True(Results.Contains("Die Verarbeitung wurde erfolgreich abgeschlossen."), String.Join(" | ", Results.Concat(Seen)))
            Wiz.Close()
            Return Grid.Table.FilteredRecords.OrderBy(Function(r) If(Selected.Any(Function(s) New Guid(s) = New Guid(r.GetValue("GUID_Daten").ToString)), 0, 1)).ToList
        Finally
            Closer.Dispose()
        End Try
    End Function

    Private Shared Iterator Function FindAll(C As Control) As IEnumerable(Of Control)
        For Each Child As Control In C.Controls
            Yield Child
            For Each Sub1 In FindAll(Child) : Yield Sub1 : Next
        Next
    End Function

End Class
