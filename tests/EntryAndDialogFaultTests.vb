' Each test drives a form, control or helper class of the program on a PostgreSQL database of its
' own and checks what a user would see. NewDatabase copies the project template into a freshly
' named database. NewSession connects a clsApplication to it and builds the tables, and StartMain
' starts the whole main window on it. The Dialogs class answers the modal windows a blocking call
' opens and records their texts for the asserts. Member and Invoke reach private fields,
' properties and handlers by reflection.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Faults met when the program is used by hand (questions, login, entry fields, species list,
''' connection errors, coordinate dialog, BirdBase/regions lookups, Monitoring and Referenzlistenpflege pages, place copy).</summary>
Public Class EntryAndDialogFaultTests

    ''' <summary>Answers the modal windows that open while it runs (Answer gets each one); notes their titles and texts.</summary>
    Private Class Dialogs
        Implements IDisposable
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread while a modal window runs its own message
        ''' loop, so it can answer windows opened inside a blocking call such as ShowDialog.
        ''' </summary>
        Private ReadOnly _Timer As New Timer With {.Interval = 200}
        ''' <summary>
        ''' Each form is answered once. Without this, a window still visible on the next tick would
        ''' be answered again and listed twice in Seen, which breaks the Assert.Single checks.
        ''' </summary>
        Private ReadOnly _Done As New HashSet(Of Form)
        ''' <summary>
        ''' One entry per modal window, in the order they were met: its title, " | ", then every
        ''' control text as AllText joins them. Tests check its count and look for texts such as
        ''' "&amp;Nein" in it.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(Answer As Action(Of Form))
            AddHandler _Timer.Tick, Sub()
                                        ' The last matching form is taken, so a message box opened
                                        ' on top of another modal dialog is answered first.
                                        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not _Done.Contains(x))
                                        If f Is Nothing Then Return
                                        _Done.Add(f)
                                        Seen.Add(f.Text & " | " & AllText(f))
                                        ' Answered after this tick, so a message box the answer opens is met by the next tick.
                                        f.BeginInvoke(Sub()
                                                          ' The form's pending messages, such as its first
                                                          ' layout and paint, are handled before Answer looks
                                                          ' for its controls.
                                                          Application.DoEvents()
                                                          Answer(f)
                                                      End Sub)
                                    End Sub
            _Timer.Start()
        End Sub
        ''' <summary>
        ''' Disposing the timer stops the polling, so a window opened after the Using block is no
        ''' longer answered.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Depth first, each control gives its Text, a space, then its children's texts, all joined by
    ''' " | ". A form with only the buttons "&amp;Ja" and "&amp;Nein" gives "&amp;Ja  | &amp;Nein ",
    ''' keeping the accelerator marks. A form without controls gives "".
    ''' </summary>
    Private Shared Function AllText(c As Control) As String
        Return String.Join(" | ", c.Controls.Cast(Of Control).Select(Function(x) x.Text & " " & AllText(x)))
    End Function

    ''' <summary>
    ''' Starts at the runtime type and walks up through the base types, because GetField on a
    ''' derived type does not return a base type's private field. At each level a field is tried
    ''' before a property, and DeclaredOnly keeps each property lookup to its own level. Throws
    ''' MissingMemberException when no level has the name.
    ''' </summary>
    Private Shared Function Member(Owner As Object, Name As String) As Object
        Dim t = Owner.GetType
        Do While t IsNot Nothing
            Dim f = t.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return f.GetValue(Owner)
            Dim p = t.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(Owner)
            t = t.BaseType
        Loop
        Throw New MissingMemberException(Owner.GetType.Name, Name)
    End Function

    ''' <summary>
    ''' Walks the type chain as Member does. GetMethod by name alone throws AmbiguousMatchException
    ''' if one level declares overloads, and Args must match the found method's parameter list.
    ''' </summary>
    Private Shared Function Invoke(Owner As Object, Name As String, ParamArray Args() As Object) As Object
        Dim t = Owner.GetType
        Do While t IsNot Nothing
            Dim m = t.GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            If m IsNot Nothing Then Return m.Invoke(Owner, Args)
            t = t.BaseType
        Loop
        Throw New MissingMethodException(Owner.GetType.Name, Name)
    End Function

    ''' <summary>
    ''' Searches all nested controls and takes the first match. No match throws
    ''' IndexOutOfRangeException, and a match of another type throws InvalidCastException.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(Owner As Control, Name As String) As T
        Return CType(Owner.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>A new, empty MultiBaseCS database on the test server.</summary>
    Private Shared Function NewDatabase() As String
        ' The name is the prefix plus 8 lowercase hex characters of a new GUID, so repeated runs
        ' do not collide, and it can stand unquoted in the CREATE DATABASE text.
        Dim Name = "mbcs_entry_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' This runs on a connection to the server's own database, because the new database
            ' does not exist yet. It is a copy of TestDb.ProjectTemplate.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Same server and credentials, with only the database name swapped for the new one.
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Return Cs
    End Function

    ''' <summary>A session on a new database with its tables (as the program's start makes them).</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Cs = NewDatabase()
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The program's connection string puts a provider part before the Npgsql keywords.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' The assert's message is ErrorMsg, so a failed table update says why.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Sub Sql(Cs As String, Text As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Text, c)
                ' Values are bound by position as p0, p1, …, matching @p0, @p1 in Text.
                ' AddWithValue takes the type from the .NET value, so a Guid goes in as uuid.
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Scalar(Cs As String, Text As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Text, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                ' Returns the first column of the first row, Nothing when there is no row.
                ' COUNT(*) is bigint on PostgreSQL, which is why callers convert with CLng and
                ' compare with Long literals such as 2L.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>Starts the program as the README says (admin INI, no splash, no connection dialog).</summary>
    Private Shared Function StartMain(Cs As String) As frmMain
        ' The INI is written into this temporary folder, which then becomes App.Version.AppPath.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_entryfiles_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        ' Section Default, key "Verbindung Datenbank", value the provider-prefixed connection
        ' string of the given database.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        ' CreateSubKey opens the key for writing, creating it if absent. Writing under HKLM needs
        ' administrator rights.
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' The earlier values are kept, with Nothing where a flag was not set, so Finally can
            ' put the key back as it was.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                ' The Finally block runs once StartSession has returned the main window, so the
                ' flags and the INI folder exist only during the start.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A flag that did not exist before is deleted (False: no error if it is
                    ' already gone); any other is written back with its old value.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: a DevEx form's yes/no question shows the buttons asked for, and the user's "Ja" comes back.
    <Fact>
    Public Sub ShowTaskDialog_XtraFormOwner_AnswersYes()
        ' The Dialogs instance is made in the same Using, so its timer already runs when
        ' ShowTaskDialog blocks. It clicks the button whose text is exactly "&Ja" and closes the
        ' window if there is none.
        Using Owner As New DevExpress.XtraEditors.XtraForm, Answer As New Dialogs(Sub(f)
                                                                                       Dim Yes = AllButtons(f).FirstOrDefault(Function(b) b.Text = "&Ja")
                                                                                       If Yes Is Nothing Then f.Close() Else Yes.PerformClick()
                                                                                   End Sub)
            Owner.Show()
            Dim Result = NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Owner, "MultiBaseCS", "Datenbank initialisieren?", , "Alle Daten gehen verloren.",
                                                                                       Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No)
            ' The answer comes back in the library's own AKTaskDialogCommonButtons enum, not in
            ' the Microsoft.Samples one passed in.
            Assert.Equal(NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes, Result)
            ' Seen(0) holds every control text of the question, so "&Nein" there shows the No
            ' button was offered as well.
            Assert.Contains("&Nein", Answer.Seen(0))
        End Using
    End Sub

    ''' <summary>
    ''' The direct Buttons of c come first, then those of each child, depth first.
    ''' </summary>
    Private Shared Function AllButtons(c As Control) As IEnumerable(Of Button)
        Return c.Controls.OfType(Of Button).Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) AllButtons(x)))
    End Function

    ' Job: in the login dialog the user is chosen from the list (read-only list: no typing, but choosable).
    <Fact>
    Public Sub Login_UserList_IsChoosable()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' An administrator is made through the program, and a second user "erika" is written
        ' straight into tblUser.
        App.User.CreateAdmin(False)
        Sql(Cs, "INSERT INTO tblUser (GUID_User, Login, UserName) VALUES (@p0, 'erika', 'Erika Muster')", Guid.NewGuid)
        Using frm As New NORNERIO.MultiBaseCS.Forms.DevEx.frmLogin
            frm.Application = App
            frm.Show()
            ' One round of messages lets the shown form fill its user list.
            Application.DoEvents()
            Dim cbo = CType(Member(frm, "cboUserName"), NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)
            Dim Combo = CType(Member(cbo, "_Combo"), DevExpress.XtraEditors.ComboBoxEdit)
            ' A read-only user list shows as the DevExpress combo, with its text box hidden.
            Assert.True(Combo.Visible)
            Assert.False(CType(Member(cbo, "_TextBox"), Control).Visible)
            ' Each item is selected in turn until the control's Value is the login "erika", not
            ' the user name. If none matches, the last item stays selected and the assert below
            ' fails.
            For i = 0 To Combo.Properties.Items.Count - 1
                Combo.SelectedIndex = i
                If cbo.Value = "erika" Then Exit For
            Next
            Assert.Equal("erika", cbo.Value)
        End Using
    End Sub

    ' Rule: an entry field shows its unit after the value only while IsEinheitVisible is on.
    <Fact>
    Public Sub Eingabe_Unit_ShowsOnlyWhenVisible()
        Using f As New Form, txt As New NORNERIO.Standard.Controls.DevEx.EingabeText With {.Einheit = "Label1", .Top = 30}
            f.Controls.Add(New TextBox With {.TabIndex = 0})
            f.Controls.Add(txt)
            f.Show()
            txt.Value = "5"
            ' With Einheit "Label1" set but not visible, the display text is the bare value; once
            ' visible it is value, space, unit: "5 Label1".
            Assert.Equal("5", txt.DisplayTextInt)
            txt.IsEinheitVisible = True
            Assert.Equal("5 Label1", txt.DisplayTextInt)
        End Using
    End Sub

    ' Job: on the entry page a species picked from the species list fills the field.
    <Fact>
    Public Sub EntryPage_SpeciesPickedFromList_IsTaken()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' A species as the program lists it: taxon type 140 lies within the default Erfassungstiefe (120-140).
        Sql(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_ArtenTyp) VALUES (1001, @p0, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1, 140)", Guid.NewGuid)
        ' The entry control is hosted in a plain form and gets its session before it is shown.
        Using Host As New Form, B As New Beobachtung With {.Dock = DockStyle.Fill}
            Host.Controls.Add(B)
            B.Application = App
            Host.Show()
            B.Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien)
            Dim txtArt = Find(Of NORNERIO.Standard.Controls.FilterTextBox)(B, "txtArt")
            Assert.Equal(NORNERIO.Standard.Controls.FilterTextBox.eType.Normal, txtArt.Type)
            txtArt.Focus()
            ' The private OpenPopup is called directly, and the following DoEvents lets the
            ' popup's grid fill.
            Invoke(txtArt, "OpenPopup", True)
            Application.DoEvents()
            Dim Grid = CType(Member(txtArt, "_DataGridView"), DataGridView)
            ' Single throws unless exactly one listed row carries 1001 in the field's ValueMember
            ' column, so a missing or doubled species fails here.
            Dim Row = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(txtArt.ValueMember).Value) = "1001")
            Row.Selected = True
            ' The row is selected, then the private double-click handler runs with that row's
            ' index, as a user's double-click would. The field's Value then becomes the species
            ' ID.
            Invoke(txtArt, "_DataGridView_CellDoubleClick", Grid, New DataGridViewCellEventArgs(0, Row.Index))
            Assert.Equal("1001", txtArt.Value)
        End Using
    End Sub

    ' Job: the BatBase page's bat species list, built while the page was hidden, opens with the names only
    ' (Mono built the grid's columns anew at its first show: every column showed, blank and narrow).
    <Fact>
    Public Sub BatBase_SpeciesList_ShowsTheNames()
        Dim Cs = NewDatabase()
        Dim Main = StartMain(Cs)
        Try
            ' The species row is inserted after StartMain, whose start made the tables.
            Sql(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_ArtenTyp) VALUES (1002, @p0, 'Myotis myotis', 'Mausohr', 3, 140)", Guid.NewGuid)
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BatBase)
            Dim Page = CType(Main.Page, BatBase.ctlBatBase)
            ' A new ringing entry is begun so the page's species field is in use.
            Page.Beringung_Add()
            Dim txtArt = Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Page, "txtArt")
            ' Clicking the field's private button opens the species popup.
            CType(Member(txtArt, "btnEingabe"), Button).PerformClick()
            Application.DoEvents()
            Dim Grid = CType(Member(txtArt, "_DataGridView"), DataGridView)
            ' Exactly one visible column, Art_User_Display, wider than half the grid. The list
            ' must show the scientific name inserted above.
            Dim Shown = Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).ToList
            Assert.Equal({"Art_User_Display"}, Shown.Select(Function(c) c.Name))
            Assert.True(Shown(0).Width > Grid.Width \ 2)
            Assert.Equal(New Point(1, 1), Grid.Location)
            Assert.Contains(Grid.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Art_User_Display").Value) = "Myotis myotis")
            ' The popup is closed before the main window is closed in Finally.
            txtArt.ClosePopup()
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the BatBase page's species field is wide enough to read and enter a species once the page is shown (Mono kept the
    ' field's designed width while the page grew with the font, so on a narrower page its text part shrank to nothing).
    <Fact>
    Public Sub BatBase_SpeciesField_HasAUsableWidth()
        Dim Cs = NewDatabase()
        Dim Main = StartMain(Cs)
        Try
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BatBase)
            Application.DoEvents()
            Dim txtArt = Find(Of NORNERIO.Standard.Controls.FilterTextBox)(Main.Page, "txtArt")
            ' The text part must be at least 40 px wide, and the field's right edge must lie
            ' within 30 px of its parent's client width.
            Assert.True(CType(Member(txtArt, "txtEingabe"), Control).Width >= 40)
            Assert.True(txtArt.Parent.ClientSize.Width - txtArt.Right < 30)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a connection that fails (wrong password) tells the user why, as the start's connection step asks.
    <Fact>
    Public Sub Connect_WrongPassword_ShowsWhy()
        ' Only the password is replaced, on a database that does exist.
        Dim Cs = New NpgsqlConnectionStringBuilder(NewDatabase()) With {.Password = "falsch"}.ConnectionString
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        Using Answer As New Dialogs(Sub(f) f.Close())
            App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, True, False, True)
            ' Both channels report the failure: ErrorMsg is filled, and exactly one window is
            ' shown whose title begins with "MultiBaseCS".
            Assert.NotEqual("", ErrorMsg)
            Assert.Single(Answer.Seen)
            Assert.StartsWith("MultiBaseCS", Answer.Seen(0))
        End Using
    End Sub

    ' Job: "Fundpunkt verorten" from the entry page computes the point typed in UTM 33 and hands it to the
    ' page; Abbrechen closes the dialog and leaves the point.
    <Fact>
    Public Sub EntryPage_KoordinatenDialog_SetsPoint_CancelCloses()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The thread culture is de-DE for this test and restored in Finally, so later tests on the
        ' thread keep theirs.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using Host As New Form, B As New Beobachtung With {.Dock = DockStyle.Fill}
                Host.Controls.Add(B)
                B.Application = App
                Host.Show()
                B.Beobachtung_AddNew(clsEnums.eKategorie.Amphibien_Reptilien)
                ' Berlin-Mitte, 13.40 E / 52.52 N, is E 391440 / N 5820080 in UTM 33 (EPSG:25833; whole metres there).
                Using Answer As New Dialogs(Sub(f)
                                                Dim K = TryCast(f, NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten)
                                                ' Any other modal window is closed, and the rest of
                                                ' the answer is skipped.
                                                If K Is Nothing Then f.Close() : Return
                                                CType(Member(K, "TabEingabeart"), DevExpress.XtraBars.Navigation.TabPane).SelectedPageIndex = 0
                                                CType(Member(K, "cboEPSG1"), NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG).EPSG = 25833
                                                CType(Member(K, "txtRechtswert"), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "391440"
                                                CType(Member(K, "txtHochwert"), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "5820080"
                                                CType(Member(K, "WizardControl"), DevExpress.XtraWizard.WizardControl).PerformFinishClick()
                                                ' The dialog is closed here only if Finish left it
                                                ' open.
                                                If K.Visible Then K.Close()
                                            End Sub)
                    B.ShowRasterAssistent()
                    ' Only the coordinate dialog opened; there was no message box.
                    Assert.Single(Answer.Seen)
                End Using
                ' The private point read back holds longitude in X and latitude in Y. Each is
                ' checked to within 0.001 degrees of 13.40 E and 52.52 N.
                Dim P = CType(Member(B, "_Fundpunkt"), clsFundpunkt)
                Assert.InRange(P.X, 13.399, 13.401) : Assert.InRange(P.Y, 52.519, 52.521)
                Using Answer As New Dialogs(Sub(f)
                                                If TypeOf f Is NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten Then CType(Member(f, "WizardControl"), DevExpress.XtraWizard.WizardControl).PerformCancelClick() Else f.Close()
                                            End Sub)
                    ' The second run cancels the wizard, and X must still hold the point set by
                    ' the first run.
                    B.ShowRasterAssistent()
                    Assert.Single(Answer.Seen)
                End Using
                Assert.InRange(P.X, 13.399, 13.401)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Job: BirdBase's ring and series look-ups and the Regionen tree's parent list run (the look-ups get the transaction).
    <Fact>
    Public Sub RingLookups_And_RegionParents_Run()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' A Zentrale that is never stored. On the empty database both look-ups find nothing and
        ' return "".
        Dim Z As New clsBirdBaseZentrale(App) With {.GUID_Zentrale = Guid.NewGuid.ToString, .Zentrale = "DEH"}
        Assert.Equal("", Z.GetGUIDRing("ZA", "12345"))
        Assert.Equal("", Z.GetGUIDRingserie("ZA"))
        Dim Parent = Guid.NewGuid, Child = Guid.NewGuid
        ' Bayern's parent is the fixed GUID @p2, and Oberfranken's parent is Bayern. Region types
        ' are 2 and 3.
        Sql(Cs, "INSERT INTO tblRegionen (GUID_Region, GUID_Parent, Region, ID_Regiontyp) VALUES (@p0, @p2, 'Bayern', 2), (@p1, @p0, 'Oberfranken', 3)", Parent, Child, New Guid("E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685"))
        ' The child is passed as a braced GUID. The list runs from it upward: Oberfranken, then
        ' Bayern, then the region the fixed GUID names.
        Dim List = App.NetObjects.Functions.GetAllParentsRegionenListData("{" & Child.ToString & "}", App, True, True, True)
        Assert.Equal({"Oberfranken", "Bayern", "Räumliche Einheiten"}, List.Select(Function(r) r.Region).ToArray)
    End Sub

    ' Rule: the Monitoring page's first paint without a known monitoring type leaves the grid empty.
    <Fact>
    Public Sub Monitoring_FirstPaintWithoutType_LeavesGridEmpty()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Using Host As New Form, Page As New Monitoring
            Host.Controls.Add(Page)
            Page.Application = App
            Host.Show()
            Application.DoEvents()
            ' The private refresh is called after the first paint; with no monitoring type known,
            ' the grid keeps no DataSource.
            Invoke(Page, "RefreshDataGrid", True)
            Assert.Null(Find(Of DataGridView)(Page, "DataGridMonitoring").DataSource)
        End Using
    End Sub

    ' Rule: the Referenzlistenpflege page without a reference database says so (it does not end the program).
    <Fact>
    Public Sub ReferenzPflege_WithoutReferenceDatabase_SaysSo()
        Dim Main = StartMain(NewDatabase())
        Try
            Main.Show()
            ' The option makes reference list upkeep use a database from its connection string.
            ' None is set up here, so one message is expected and closed, and the page still
            ' opens.
            Main.Application.Optionen.RefListPflege.UseConnectionStringDataBase = True
            Using Answer As New Dialogs(Sub(f) f.Close())
                Main.ShowModule(ShortcutBar.eModule.ReferenzPflege)
                Application.DoEvents()
                Assert.IsType(Of ctlReferenzEditor)(Main.Page)
                Assert.Single(Answer.Seen)
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: "Ort duplizieren" in the place dialog stores a copy with the place's coordinates and place types.
    <Fact>
    Public Sub EditOrt_Duplicate_CarriesCoordinatesAndTypes()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        App.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4
        Dim Ort = Guid.NewGuid
        ' Both statements go in one command, with @p0 used twice: the place with ID_Ort 1 at 11.5
        ' / 50.25, and its place type 3.
        Sql(Cs, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, xWGS84, yWGS84, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p0, 1, 'Teich', 11.5, 50.25, 0, 0, 0, 1);" &
                "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@p0, 3)", Ort)
        ' Every question the copy asks is answered with Ja or Yes, accelerator marks removed. Any
        ' other window is closed.
        Using F As New NORNERIO.MultiBaseCS.Forms.frmEditOrt(App, Ort.ToString), Answer As New Dialogs(Sub(d)
                                                                                                             Dim Yes = AllButtons(d).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Ja" OrElse b.Text.Replace("&", "") = "Yes")
                                                                                                             If Yes Is Nothing Then d.Close() Else Yes.PerformClick()
                                                                                                         End Sub)
            F.Application = App
            F.Show()
            Assert.True(F.Ort_Copy())
            ' The private OK handler stores the copy.
            Invoke(F, "FormFooter_OKButtonClick")
            ' Two rows are the original plus its copy. On failure, the message lists the texts of
            ' the windows met.
            Assert.True(2L = CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblGeometrie")), String.Join(" / ", Answer.Seen))
        End Using
        ' The copy is the row whose GUID differs from the original's, and it must keep the
        ' coordinates and the place type.
        Assert.Equal(11.5, CDbl(Scalar(Cs, "SELECT xWGS84 FROM tblGeometrie WHERE GUID_Ort<>@p0", Ort)))
        Assert.Equal(3, CInt(Scalar(Cs, "SELECT o.ID_Ortstyp FROM tblGeometrieOrtstypen o JOIN tblGeometrie g ON g.GUID_Ort=o.GUID_Ort WHERE g.GUID_Ort<>@p0", Ort)))
    End Sub

    ' Job: the Orte page's list shows the places with their columns (the place name among them), not rows without columns.
    <Fact>
    Public Sub Orte_List_ShowsColumns()
        Dim Cs = NewDatabase()
        Dim Main = StartMain(Cs)
        Try
            Sql(Cs, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, GUID_Parent) VALUES (@p0, 1, 'Teich Nord', 0, 0, 0, 1, '0d2ca10c-6ea3-4ae6-8206-83d153a03d1c')", Guid.NewGuid)
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_OrteGebiete)
            ' The tree display is chosen through its ribbon command before the grid is read.
            Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Orte_DisplayType_Tree)
            Application.DoEvents()
            ' The grid is taken from the tree control's GridGroupingControl, through its
            ' TableControl as a DataGridView.
            Dim Grid As DataGridView = Find(Of NORNERIO.Standard.Controls.GridGroupingEx)(Find(Of Control)(Main, "Gebiete_Tree"), "GridGroupingControl").TableControl
            Assert.True(Grid.Rows.Count > 0)
            Assert.Contains("Ortsbezeichnung", Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub
End Class
