Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the main program's start (clsStart) and its main window.</summary>
Public Class Part003Tests

    ''' <summary>An empty PostgreSQL database with the MultiBaseCS marker table, as the database creation leaves it, or (Empty False) a copy of the test run's project database.</summary>
    Private Shared Function NewDatabase(Optional Empty As Boolean = False) As String
        Dim Name = "mbcs_start_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & If(Empty, "", " TEMPLATE " & TestDb.ProjectTemplate), c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Return Cs
    End Function

    ''' <summary>
    ''' Starts the program as an administrator sets it up: the standard database in the program folder's
    ''' MultiBaseCS_Admin.ini, splash and connection dialog switched off by the AdminConfig flags (HKLM Software\MultiBaseCS).
    ''' </summary>
    Private Shared Function Start(Cs As String, Optional Steps As DialogSteps = Nothing, Optional Ini As String = "") As frmMain
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_start_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf & Ini)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                If Steps IsNot Nothing Then Key.SetValue("NoDataBaseConnectionDialog", "False")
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

    ' Job: the program starts, connects to an empty PostgreSQL database, creates its tables and shows its main
    ' window; without a licence it says so and goes on without a licence session.
    <Fact>
    Public Sub Start_EmptyDatabase_CreatesSchemaAndShowsMainWindow()
        Dim Main = Start(NewDatabase(True))
        Assert.NotNull(Main)
        Try
            Main.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim App = Main.Application
            Assert.Same(Main, App.System.MainWindow)
            Assert.False(App.Database.Version.MustUpdateDataBase())
            Assert.True(App.NetObjects.Access.ExistTable(App.Database.OLEDBConnection, "tblArten", Nothing, False))
            Assert.NotEqual("", Main.LicenseMessage)
            Assert.Equal(0, App.System.ID_Session)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: choosing a module (module selection menu) shows that module's page, as far as the module's page is in the build.
    <Fact>
    Public Sub ModuleSelection_Explorer_ShowsExplorerPage()
        Dim Main = Start(NewDatabase())
        Try
            Main.Show()
            Dim Item = CType(Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
                             First(Function(m) m.Name = clsEnums.eMenuConstants.cMenu_Modulauswahl_Explorer.ToString), ToolStripMenuItem)
            Item.PerformClick()
            Assert.IsType(Of frmExplorer)(Main.Page)
            Assert.True(Main.Page.Visible)
            Assert.Equal(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Explorer, Main.Navigator.SelectedPage)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the explorer page keeps the folder the user opened (double-click on a subfolder) when a view setting changes.
    <Fact>
    Public Sub Explorer_OpenedSubfolder_StaysOnNavigationPaneChange()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_expl_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Dim Subfolder = IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "Sub")).FullName
        IO.File.WriteAllText(IO.Path.Combine(Subfolder, "a.txt"), "")
        Try
            Using Page As New frmExplorer With {.CurrentFolder = Folder}
                Page.Show()
                Dim List = Page.Controls.OfType(Of ListView).Single
                List.Items(0).Selected = True
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(List, {EventArgs.Empty})
                Page.NavigationVisible = False
                Assert.Equal(Subfolder, Page.CurrentFolder)
                Assert.Equal({"a.txt"}, List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            End Using
        Finally
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the app menu dispatches "INI-Datei bearbeiten" to the INI file dialog, which opens over the main window.
    <Fact>
    Public Sub AppMenu_EditIniFile_OpensIniFileDialog()
        Dim Main = Start(NewDatabase())
        Dim Shown As Form = Nothing, Owner As Form = Nothing
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    Shown = System.Windows.Forms.Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.Forms.DevEx.frmEditIniFile).FirstOrDefault
                                    If Shown IsNot Nothing Then Closer.Stop() : Owner = Shown.Owner : Shown.Close()
                                End Sub
        Try
            Main.Show()
            Closer.Start()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Extras_EditIniFile)
            Assert.NotNull(Shown)
            Assert.Same(Main, Owner)
        Finally
            Closer.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>Answers the modal windows that open while it runs, one step each, in turn; any further one is closed.</summary>
    Private Class DialogSteps
        Implements IDisposable
        Private ReadOnly _Timer As New Timer With {.Interval = 200}
        Private ReadOnly _Steps As New Queue(Of Action(Of Form))
        Private ReadOnly _Done As New HashSet(Of Form)
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(ParamArray Steps() As Action(Of Form))
            For Each s In Steps : _Steps.Enqueue(s) : Next
            AddHandler _Timer.Tick, Sub()
                                        Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not _Done.Contains(x))
                                        If f Is Nothing Then Return
                                        _Done.Add(f)
                                        Seen.Add(f.GetType.Name & ": " & f.Text & " | " & AllText(f))
                                        If _Steps.Count = 0 Then f.Close() Else _Steps.Dequeue()(f)
                                    End Sub
            _Timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    Private Shared Function AllText(c As Control) As String
        Return String.Join(" | ", c.Controls.Cast(Of Control).Select(Function(x) x.Text & " " & AllText(x)))
    End Function

    ''' <summary>The OK of a dialog's footer, also while the dialog is not shown.</summary>
    Private Shared Sub ClickOK(Owner As Object)
        Dim Footer = Field(Owner, "FormFooter")
        Footer.GetType.GetMethod("cmdOK_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Footer, {Nothing, EventArgs.Empty})
    End Sub

    Private Shared Function Field(Owner As Object, Name As String) As Object
        Return Owner.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Owner)
    End Function

    ' Job: in the connection dialog the user chooses the PostgreSQL database that the INI file lists, and the program connects to it.
    <Fact>
    Public Sub Connection_ChoosingPostgreSqlEntry_ConnectsThatDatabase()
        Dim Cs = NewDatabase()
        Dim Db = New NpgsqlConnectionStringBuilder(Cs).Database
        Using Steps As New DialogSteps(Sub(f)
                                           Dim frm = CType(f, NORNERIO.MultiBaseCS.Forms.DevEx.frmConnection)
                                           Field(frm, "rgConnectionType").SelectedIndex = 0
                                           Dim Lookup = Field(frm, "txtConnectionFilter")
                                           Lookup.EditValue = CType(Lookup.Properties.DataSource, DataTable).Select("DisplayMember = 'Standard Datenbank (INI-Datei)'")(0)("ValueMember")
                                           Field(frm, "cmdOK").PerformClick()
                                       End Sub)
            Dim Main = Start(Cs, Steps)
            Assert.NotNull(Main)
            Try
                Assert.StartsWith("frmConnection", Steps.Seen(0))
                Assert.Equal(Db, Main.Application.Database.OLEDBConnection.Database)
                Assert.True(Main.Application.NetObjects.Access.ExistTable(Main.Application.Database.OLEDBConnection, "tblArten", Nothing, False))
            Finally
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: in a new database the session user Admin switches user management on (Optionen › Benutzerverwaltung,
    ' Admin's password) and saves; the next start asks for a login, refuses a wrong password (with a message, the dialog
    ' stays, the password field is emptied) and logs Admin in with the right one.
    <Fact>
    Public Sub Login_DatabaseUser_WrongPasswordRefused_RightPasswordLogsIn()
        Dim Cs = NewDatabase(True)
        Dim Main = Start(Cs)
        Dim Reg = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
        Dim Saved = Reg.Get34uFormSetting(Title, "Forms.frmLogin", "LastUserName", Chr(0))
        Try
            Main.Show()
            Using f As New frmOptions, Steps As New DialogSteps(Sub(p)
                                                                    CType(p, NORNERIO.Standard.Components.Forms.frmInputExt).Value = "admin"
                                                                    ClickOK(p)
                                                                End Sub)
                f.Application = Main.Application
                f.Show()
                f.Section = clsOptionen.eOptionSection.Benutzerverwaltung
                Dim Check As Object = f.Controls.Find("chkUseLogin", True).Single()
                Assert.True(Check.Enabled)
                Check.Checked = True
                Assert.True(Check.Checked)
                CType(f.Controls.Find("cmdOK", True).Single(), Button).PerformClick()
            End Using
        Finally
            Main.Dispose()
        End Try
        ' The clicks run after the timer's tick, so the next tick answers the message that the wrong password brings.
        Dim Left As Object = Nothing
        Using Steps As New DialogSteps(Sub(l) l.BeginInvoke(Sub()
                                                                Field(l, "cboUserName").Value = "Admin"
                                                                Field(l, "txtPassword").Value = "falsch"
                                                                ClickOK(l)
                                                                Left = Field(l, "txtPassword").Value
                                                                Field(l, "txtPassword").Value = "admin"
                                                                ClickOK(l)
                                                            End Sub))
            Try
                Main = Start(Cs)
                Assert.StartsWith("frmLogin", Steps.Seen(0))
                Assert.StartsWith("MessageBoxForm", Steps.Seen(1)) ' the wrong password is refused
                Assert.Equal("", Left) ' and cleared
                Assert.Equal(2, Steps.Seen.Count)
                Assert.Equal("Admin", Main.Application.User.Login)
                Main.Dispose()
            Finally ' the login dialog keeps its last user name in the registry: put it back
                If Saved = Chr(0) Then Reg.Delete34uFormSetting(Title, "Forms.frmLogin", "LastUserName") Else Reg.Save34uFormSetting(Title, "Forms.frmLogin", "LastUserName", Saved)
            End Try
        End Using
    End Sub

    ' Job: frmEditIniFile adds a connection item through its item dialog and saves it into the INI file.
    <Fact>
    Public Sub EditIniFile_AddConnectionItem_SavesItIntoIniFile()
        Dim App As New clsApplication
        Dim IniFile = App.Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.ini"
        Dim Saved As String = If(IO.File.Exists(IniFile), IO.File.ReadAllText(IniFile), Nothing)
        Try
            Using frm As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditIniFile(App),
                  Steps As New DialogSteps(Sub(f)
                                               Dim Item = CType(f, NORNERIO.MultiBaseCS.Forms.DevEx.frmEditIniFileConnectionItem)
                                               Item.ConnectionItem_Caption = "Testdatenbank"
                                               Item.ConnectionItem_ConnectionString = "Provider=NPGSQL;Host=127.0.0.1;Database=mbcs_item"
                                               CType(Field(Field(f, "FormFooter"), "AcceptButton"), IButtonControl).PerformClick()
                                           End Sub)
                frm.Show()
                System.Windows.Forms.Application.DoEvents()
                Dim Group = Field(frm, "grpDatenbanken")
                Group.PerformButtonClick(CType(Group.CustomHeaderButtons, IEnumerable).Cast(Of Object).First(Function(b) CStr(b.Tag) = "DatenbankHinzufuegen"))
                CType(Field(Field(frm, "FormFooter"), "AcceptButton"), IButtonControl).PerformClick()
                Assert.StartsWith("frmEditIniFileConnectionItem", Steps.Seen(0))
                Assert.Equal(2, Steps.Seen.Count)
                Assert.True(Steps.Seen(1).Contains("Ini-Datei ist gespeichert"), Steps.Seen(1))
            End Using
            Dim Lines = IO.File.ReadAllLines(IniFile)
            Assert.Contains(Lines, Function(l) l.Replace(" ", "").EndsWith("=Testdatenbank|Provider=NPGSQL;Host=127.0.0.1;Database=mbcs_item"))
        Finally
            If Saved Is Nothing Then IO.File.Delete(IniFile) Else IO.File.WriteAllText(IniFile, Saved)
            If IO.File.Exists(IniFile & ".bak") AndAlso Saved Is Nothing Then IO.File.Delete(IniFile & ".bak")
        End Try
    End Sub

    ' Job: the INI editor opens with two saved connections and lists them by their names, sorted.
    <Fact>
    Public Sub EditIniFile_TwoSavedConnections_AreListedByName()
        Dim App As New clsApplication
        Dim IniFile = App.Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.ini"
        Dim Saved As String = If(IO.File.Exists(IniFile), IO.File.ReadAllText(IniFile), Nothing)
        Try
            IO.File.WriteAllText(IniFile, "[ConnectionStrings]" & vbCrLf & "1=Zweite|Provider=NPGSQL;Host=127.0.0.1;Database=mbcs_b" & vbCrLf & "2=Erste|Provider=NPGSQL;Host=127.0.0.1;Database=mbcs_a" & vbCrLf)
            Using frm As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditIniFile(App)
                frm.Show()
                System.Windows.Forms.Application.DoEvents()
                Dim List = CType(Field(frm, "lstDataBase"), DevExpress.XtraEditors.ListBoxControl)
                Assert.Equal({"Erste", "Zweite"}, List.Items.Cast(Of Object).Select(Function(i) i.ToString))
            End Using
        Finally
            If Saved Is Nothing Then IO.File.Delete(IniFile) Else IO.File.WriteAllText(IniFile, Saved)
        End Try
    End Sub

    ' Job: the plain INI editor, given its application once more after it was made, lists each saved connection
    ' once (it listed, and so saved, each one twice).
    <Fact>
    Public Sub EditIniFile_ApplicationAssignedAgain_ListsEachConnectionOnce()
        Dim App As New clsApplication
        Dim IniFile = App.Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.ini"
        Dim Saved As String = If(IO.File.Exists(IniFile), IO.File.ReadAllText(IniFile), Nothing)
        Try
            IO.File.WriteAllText(IniFile, "[ConnectionStrings]" & vbCrLf & "1=Erste|Provider=NPGSQL;Host=127.0.0.1;Database=mbcs_a" & vbCrLf & "2=Zweite|Provider=NPGSQL;Host=127.0.0.1;Database=mbcs_b" & vbCrLf)
            Using frm As New NORNERIO.MultiBaseCS.Forms.frmEditIniFile(App)
                frm.Application = App
                Assert.Equal(2, CType(Field(frm, "lstDataBase"), ComponentFactory.Krypton.Toolkit.KryptonListBox).Items.Count)
            End Using
        Finally
            If Saved Is Nothing Then IO.File.Delete(IniFile) Else IO.File.WriteAllText(IniFile, Saved)
        End Try
    End Sub

    ' Job: user management: frmEditUser refuses two different passwords, then creates the user, who can log in.
    <Fact>
    Public Sub EditUser_NewUser_IsStoredAndCanLogIn()
        Dim Main = Start(NewDatabase())
        Try
            Dim App = Main.Application
            Using frm As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditUser, Steps As New DialogSteps
                frm.Application = App
                frm.GUID_User = ""
                Field(frm, "txtUserName").Value = "Erika Muster"
                Field(frm, "txtLogin").Value = "erika"
                Field(frm, "txtKennwort1").Value = "geheim"
                Field(frm, "txtKennwort2").Value = "anders"
                ClickOK(frm)
                Assert.Single(Steps.Seen)
                Field(frm, "txtKennwort2").Value = "geheim"
                ClickOK(frm)
                Assert.Single(Steps.Seen)
                Assert.Equal(DialogResult.OK, frm.DialogResult)
            End Using
            Dim Err = ""
            Assert.False(App.User.LoginDataBaseUser("erika", "anders", Err))
            Assert.True(App.User.LoginDataBaseUser("erika", "geheim", Err), Err)
            Assert.Equal("Erika Muster", App.User.UserName)
        Finally
            Main.Dispose()
        End Try
    End Sub

    ' Job: the app menu dispatches "Datenbank initialisieren" to the init-database wizard (001), which opens over the main window.
    <Fact>
    Public Sub AppMenu_InitDataBase_OpensInitWizard()
        Dim Main = Start(NewDatabase())
        Dim Owner As Form = Nothing
        Try
            Main.Show()
            Using Steps As New DialogSteps(Sub(f)
                                               Owner = f.Owner
                                               f.Close()
                                           End Sub)
                Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_InitDataBase)
                Assert.StartsWith("frmAssiInitDataBase", Steps.Seen(0))
            End Using
            Assert.Same(Main, Owner)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the app menu dispatches "Optionen" to the options dialog (002), which opens over the main window.
    <Fact>
    Public Sub AppMenu_Optionen_OpensOptionsDialog()
        Dim Main = Start(NewDatabase())
        Dim Owner As Form = Nothing
        Try
            Main.Show()
            Using Steps As New DialogSteps(Sub(f)
                                               Owner = f.Owner
                                               f.Close()
                                           End Sub)
                Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_Optionen)
                Assert.StartsWith("frmOptions", Steps.Seen(0))
            End Using
            Assert.Same(Main, Owner)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the options dialog from the app menu shows the database server's name and instance unless the administrator
    ' hid them with AdminConfig's NoShowServerName (HKLM Software\MultiBaseCS), which the next reading of the options takes.
    <Fact>
    Public Sub AppMenu_Optionen_ShowsServerNameUnlessNoShowServerName()
        Dim Main = Start(NewDatabase())
        Dim Shown As New List(Of Boolean)
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Key.GetValue("NoShowServerName")
            Try
                Main.Show()
                Dim Note As Action(Of Form) = Sub(f)
                                                  Shown.Add(CType(f, frmOptions).ShowServerName)
                                                  f.Close()
                                              End Sub
                Using Steps As New DialogSteps(Note, Note)
                    Key.DeleteValue("NoShowServerName", False)
                    Main.Application.ResetOptionen()
                    Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_Optionen)
                    Key.SetValue("NoShowServerName", "True")
                    Main.Application.ResetOptionen()
                    Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_Optionen)
                End Using
                Assert.Equal({True, False}, Shown)
            Finally
                If Saved Is Nothing Then Key.DeleteValue("NoShowServerName", False) Else Key.SetValue("NoShowServerName", Saved)
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: Optionen > "Datenbankbenutzer" and "WebTileServer Kartencache" show their page (its designer's
    ' resources were missing).
    <Theory>
    <InlineData("Datenbankbenutzer", "ctlDBUser")>
    <InlineData("WebTileServer Kartencache", "ctlGMapCache")>
    Public Sub AppMenu_Optionen_PageShows(Item As String, Page As String)
        Dim Main = Start(NewDatabase())
        Dim Shown As Boolean
        Try
            Main.Show()
            ' The page is chosen after the step, so the steps close the message the Datenbankbenutzer page gives without a
            ' licence database.
            Using Steps As New DialogSteps(Sub(f) f.BeginInvoke(Sub()
                                                                    Try
                                                                        Dim List = CType(f.Controls.Find("lstMain", True).Single, ListBox)
                                                                        List.SelectedItem = List.Items.Cast(Of Object).First(Function(x) CObj(x).ShortText = Item)
                                                                        Shown = Part009MapTests.Descendants(Of Control)(f).Any(Function(c) c.GetType.Name = Page AndAlso c.Visible)
                                                                    Finally
                                                                        f.Close()
                                                                    End Try
                                                                End Sub))
                Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_Optionen)
            End Using
            Assert.True(Shown)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: with the tile cache on the PostgreSQL server (admin INI "Verbindung WebTileServerCache"), Optionen >
    ' "WebTileServer Kartencache" lists per layer the tiles a map stored in the cache, and "Alle Kacheln löschen" removes
    ' the chosen layer's (its table "GMapNETcache" was missing).
    <Fact>
    Public Sub AppMenu_Optionen_ServerTileCache_ListsAndDeletesTiles()
        Dim Cs = NewDatabase()
        Dim Main = Start(Cs, Nothing, "[Admin]" & vbCrLf & "Verbindung WebTileServerCache=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Layers = NORNERIO.Standard.GIS.clsGMapMaps.ValidMapProvidersSorted().Values.Take(2).ToList
        Dim Listed As New List(Of String)
        Try
            Main.Show()
            ' As a map keeps the tiles it fetched: two of the first layer, one of the second.
            Dim Cache = Main.Application.Map.GMap_Cache
            Cache.PutImageToCache({1, 2}, Layers(0).DbId, New GMap.NET.GPoint(4, 3), 3)
            Cache.PutImageToCache({3, 4}, Layers(0).DbId, New GMap.NET.GPoint(5, 3), 3)
            Cache.PutImageToCache({5, 6}, Layers(1).DbId, New GMap.NET.GPoint(8, 5), 4)
            Using Steps As New DialogSteps(Sub(f) f.BeginInvoke(Sub()
                                                                    Try
                                                                        Dim List = CType(f.Controls.Find("lstMain", True).Single, ListBox)
                                                                        List.SelectedItem = List.Items.Cast(Of Object).First(Function(x) CObj(x).ShortText = "WebTileServer Kartencache")
                                                                        Dim Grid = Part009MapTests.Descendants(Of DataGridView)(f).Single(Function(g) g.Visible)
                                                                        Dim Rows = Function() String.Join(", ", Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Caption").Value & ": " & r.Cells("Tiles").Value).OrderBy(Function(x) x))
                                                                        Listed.Add(Rows())
                                                                        Grid.ClearSelection()
                                                                        Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("Type").Value) = Layers(0).DbId).Selected = True
                                                                        Grid.ContextMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Alle Kacheln löschen").PerformClick()
                                                                        Listed.Add(Rows())
                                                                    Finally
                                                                        f.Close()
                                                                    End Try
                                                                End Sub),
                                           Sub(f) Part009MapTests.Descendants(Of Button)(f).First(Function(x) {"Ja", "Yes"}.Contains(x.Text.Replace("&", ""))).PerformClick())
                Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_Optionen)
            End Using
            Assert.Equal({String.Join(", ", {Layers(0).Name & ": 2", Layers(1).Name & ": 1"}.OrderBy(Function(x) x)), Layers(1).Name & ": 1"}, Listed)
            ' Read back from the server (the page made the program's cache anew): the second layer's tile is still there.
            Assert.Null(Main.Application.Map.GMap_Cache.GetImageFromCache(Layers(0).DbId, New GMap.NET.GPoint(4, 3), 3))
            Assert.Equal(New Byte() {5, 6}, Main.Application.Map.GMap_Cache.GetImageFromCache(Layers(1).DbId, New GMap.NET.GPoint(8, 5), 4))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: with the tile cache on the PostgreSQL server (admin INI "Verbindung WebTileServerCache"), Karte >
    ' "Kartencache bearbeiten" opens the editor on the file cache and counts its tile.
    <Fact>
    Public Sub Karte_EditTileCache_ServerTileCache_ShowsFileCache()
        Dim Cs = NewDatabase()
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_tiles_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Dim CacheFile = IO.Path.Combine(Dir, "TileDBv5", "en", "Data.gmdb")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(CacheFile))
        Using Cache As New Data.SQLite.SQLiteConnection("Data Source=" & CacheFile)
            Cache.Open()
            Using cmd = Cache.CreateCommand()
                cmd.CommandText = "CREATE TABLE Tiles (id INTEGER PRIMARY KEY, X INTEGER, Y INTEGER, Zoom INTEGER, Type INTEGER, CacheTime DATETIME); INSERT INTO Tiles VALUES (1, 4, 3, 3, 1, '2024-06-01 10:00:00')"
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Main = Start(Cs, Nothing, "Verbindung WebTileServerCache=Provider=NPGSQL;" & Cs & vbCrLf & "WebTileFileCache=" & Dir & vbCrLf)
        Dim Shown As String = ""
        Try
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Karte)
            Using Steps As New DialogSteps(Sub(f) f.BeginInvoke(Sub()
                                                                    Try
                                                                        Dim Items = CType(CType(f.Controls.Find("PropertyGrid", True).Single, PropertyGrid).SelectedObject, IEnumerable).Cast(Of Object)
                                                                        Shown = String.Join(", ", Items.Where(Function(i) CObj(i).Kategorie = "Allgemeine Daten" AndAlso {"Datenbank", "Kacheln"}.Contains(CObj(i).Name)).Select(Function(i) CObj(i).Name & ": " & CObj(i).Value))
                                                                    Finally
                                                                        f.Close()
                                                                    End Try
                                                                End Sub))
                Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Extras_WebTileServerCache))
            End Using
            Assert.Equal("Datenbank: " & CacheFile & ", Kacheln: 1", Shown)
        Finally
            Main.Close()
            Main.Dispose()
            Data.SQLite.SQLiteConnection.ClearAllPools()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    ' Job: in the plain connection dialog's filter list the user picks the INI file's PostgreSQL entry and confirms it with Enter.
    <Fact>
    Public Sub PlainConnection_FilterListEnter_ReturnsChosenDatabase()
        Dim Cs = "Provider=NPGSQL;" & TestDb.ConnectionString
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_conn_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=" & Cs & vbCrLf)
        Try
            Dim App As New clsApplication
            App.Version.AppPath = Folder
            Using frm As New frmConnection(App)
                frm.IsUseFilterTextBox = True
                frm.Show()
                System.Windows.Forms.Application.DoEvents()
                Dim Filter = CType(Field(frm, "txtConnectionStringFilter"), NORNERIO.Standard.Controls.FilterTextBox)
                Assert.True(Filter.Visible)
                Dim Row = Filter.DataTable.Select("DisplayMember = 'Standard Datenbank (INI-Datei)'").Single
                Filter.Value = CStr(Row("ValueMember"))
                Dim Box = CType(Field(Filter, "txtEingabe"), Control)
                GetType(Control).GetMethod("OnPreviewKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Box, {New PreviewKeyDownEventArgs(Keys.Enter)})
                Assert.Equal(DialogResult.OK, frm.DialogResult)
                Assert.Contains("Database=" & New NpgsqlConnectionStringBuilder(TestDb.ConnectionString).Database & ";", frm.ConnectionString & ";")
            End Using
        Finally
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
