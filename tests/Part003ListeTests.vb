Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the module Liste (page ctlListe with its filter panel ctlListeFilter) in the main window.</summary>
Public Class Part003ListeTests

    ''' <summary>Starts the main program on a new database as Part003Tests does; Cs is that database.</summary>
    Private Shared Function StartMain(ByRef Cs As String) As frmMain
        Dim Name = "mbcs_p003li_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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

    ''' <summary>Waits for the hit count the list counts in the background after loading (same connection).</summary>
    Friend Shared Function CountDone(L As Beobachtungen_List) As String
        Dim Until = Now.AddSeconds(30)
        Do While L.TrefferText = "" AndAlso Now < Until
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return L.TrefferText
    End Function

    ''' <summary>The same for the list of a Liste page.</summary>
    Friend Shared Function CountDone(Page As ctlListe) As String
        Return CountDone(CType(Page.Controls.Find("Beobachtungen_List", True)(0), Beobachtungen_List))
    End Function

    ''' <summary>Main window on a database with the given observations (species, date), module Liste shown, list loaded and counted.</summary>
    Private Shared Function OpenListe(ByRef Main As frmMain, ParamArray Rows() As (Art As Integer, Datum As Date?)) As ctlListe
        Dim Cs As String = Nothing
        Main = StartMain(Cs)
        Main.Show()
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each Row In Rows
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art, Datum) VALUES (@g, @a, @d)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("a", Row.Art)
                    cmd.Parameters.AddWithValue("d", If(Row.Datum.HasValue, CObj(Row.Datum.Value), DBNull.Value)) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Main.ShowModule(ShortcutBar.eModule.Liste)
        Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
        CountDone(Page)   ' the Liste loads and counts when opened
        Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
        Assert.Equal(Rows.Length, Page.NumRows)
        Assert.Equal(Rows.Length & " Beobachtungen", CountDone(CType(Page.Controls.Find("Beobachtungen_List", True)(0), Beobachtungen_List)))
        Return Page
    End Function

    ''' <summary>Opens the filter panel of the page.</summary>
    Private Shared Function FilterPanel(Page As ctlListe) As ctlListeFilter
        Page.DetailMode = ctlListe.eDetailMode.ListeFilter
        Return FindAll(Page).OfType(Of ctlListeFilter).First
    End Function

    ' Job: the module Liste opens from the main window and lists the observations; the filter panel
    ' (species condition, "Filter setzen") narrows the list to the matching observations.
    <Fact>
    Public Sub ModuleListe_ShowsObservations_FilterPanelReducesThem()
        Dim Main As frmMain = Nothing
        Try
            Dim Page = OpenListe(Main, (1, Nothing), (1, Nothing), (2, Nothing))
            Dim Filter = FilterPanel(Page)
            ' The species search puts the finished condition into the field's Tag.
            Filter.Controls.Find("txtArt", True)(0).Tag = "tblDaten.ID_Art=2"
            CType(Filter.Controls.Find("cmdSetFilter2", True)(0), Button).PerformClick()
            Assert.Equal(1, Page.NumRows)
            Assert.Equal(clsBeobachtungenList.eFilterModus.FilterForm, Page.FilterModus)
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: Modulauswahl › Liste shows the observations of the database when it opens, with the commands that
    ' need rows (Gruppierte Artenliste) enabled, without "Refresh" pressed first.
    <Fact>
    Public Sub Modulauswahl_Liste_ShowsRowsWhenOpened()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Try
            Main.Show()
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art) VALUES (@a, 1), (@b, 2)", c)
                    cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            Assert.Equal(2, Page.NumRows)
            Assert.True(Part003RibbonTests.RibbonItem(Main, clsEnums.eMenuConstants.cMenu_Liste_GruppierteArtenliste).Enabled)
            Assert.Equal("2 Beobachtungen", CountDone(Page))
            ' Liste › Refresh counts again on a pool thread; the status bar shows the count, set on the window's thread
            ' (drawing from two threads once crashed a test host in libgdiplus).
            Dim Status = FindAll(Main).OfType(Of StatusStrip).First.Items.OfType(Of ToolStripStatusLabel).First(Function(l) l.Spring)
            Dim SetOn As New Concurrent.ConcurrentBag(Of Integer)
            AddHandler Status.TextChanged, Sub() SetOn.Add(Threading.Thread.CurrentThread.ManagedThreadId)
            Part003RibbonTests.RibbonItem(Main, clsEnums.eMenuConstants.cMenu_Liste_Refresh).PerformClick()
            Dim Until = Now.AddSeconds(30)
            Do While Status.Text <> "2 Beobachtungen" AndAlso Now < Until : System.Windows.Forms.Application.DoEvents() : Loop
            Assert.Equal("2 Beobachtungen", Status.Text)
            Assert.All(SetOn, Sub(Id) Assert.Equal(Threading.Thread.CurrentThread.ManagedThreadId, Id))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' A single date in the filter panel means that whole day (observations with a time of day included).
    <Fact>
    Public Sub FilterPanel_SingleDate_KeepsObservationsOfThatDay()
        Dim Main As frmMain = Nothing
        Try
            Dim Page = OpenListe(Main, (1, #2020-03-05 10:30#), (1, #2020-03-06#), (2, Nothing))
            Dim Filter = FilterPanel(Page)
            CType(Filter.Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "2020-03-05"
            CType(Filter.Controls.Find("cmdSetFilter2", True)(0), Button).PerformClick()
            Assert.Equal(1, Page.NumRows)
        Finally
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Job: Liste opened as Admin; app menu › Benutzer wechseln to a second user (erika), then Liste › Refresh
    ' loads the list for her in the same run (her own filter table on the same PostgreSQL connection), without an error.
    <Fact>
    Public Sub BenutzerWechseln_ListeRefresh_LoadsForTheNewUser()
        Dim Main As frmMain = Nothing
        Dim Seen As New List(Of String)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                        Seen.Add(f.GetType.Name & ": " & f.Text)
                                        If TypeOf f IsNot NORNERIO.MultiBaseCS.Forms.DevEx.frmLogin Then f.Close() : Continue For
                                        Dim Member = Function(Owner As Object, Name As String) Owner.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Owner)
                                        Member(f, "cboUserName").Value = "erika"
                                        Member(f, "txtPassword").Value = "erika"
                                        Dim Footer = Member(f, "FormFooter")
                                        Footer.GetType.GetMethod("cmdOK_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Footer, {Nothing, EventArgs.Empty})
                                    Next
                                End Sub
        Dim Cs As String = Nothing, Saved As String = Nothing
        Try
            Main = StartMain(Cs)
            Main.Show()
            Dim Insert = Sub()
                             Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art) VALUES (@g, 1)", c)
                                 c.Open() : cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
                             End Using
                         End Sub
            Insert()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            CountDone(Page)
            Assert.Equal(1, Page.NumRows)
            Dim Erika As New clsUser(Main.Application) With {.Login = "erika", .UserName = "Erika"}
            Erika.SetNewPassword("erika", False)
            Assert.True(Erika.Store())
            Saved = Main.Application.NetObjects.Registry.Get34uFormSetting(Main.Application.Version.AppTitle, "Forms.frmLogin", "LastUserName", Chr(0))
            Answer.Start()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_Benutzer_wechseln)
            Assert.Equal("erika", Main.Application.User.Login)
            Insert()
            Part003RibbonTests.RibbonItem(Main, clsEnums.eMenuConstants.cMenu_Liste_Refresh).PerformClick()
            Assert.Equal(2, Page.NumRows)
            Assert.Equal({"frmLogin: Benutzeranmeldung"}, Seen)
        Finally
            Answer.Dispose()
            ' the login dialog keeps its last user name in the registry: put it back
            If Saved = Chr(0) Then Main.Application.NetObjects.Registry.Delete34uFormSetting(Main.Application.Version.AppTitle, "Forms.frmLogin", "LastUserName") Else If Saved IsNot Nothing Then Main.Application.NetObjects.Registry.Save34uFormSetting(Main.Application.Version.AppTitle, "Forms.frmLogin", "LastUserName", Saved)
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Fault: a count typed in the filter panel with the equals sign first ("=<5") kept the operator in the number, so
    ' the condition was dropped without a word and every observation stayed in the list.
    <Fact>
    Public Sub FilterPanel_CountWithEqualsSignFirst_KeepsSmallCounts()
        Dim Main As frmMain = Nothing
        Dim Section = "Forms.ctlListeFilter", Saved As Dictionary(Of String, String) = Nothing
        ' A message the filter shows is closed, so a fault fails the test instead of holding it.
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                        f.Close()
                                    Next
                                End Sub
        Try
            Dim Page = OpenListe(Main, (1, Nothing), (2, Nothing))
            ' The field's visibility and the values the panel stores are put back afterwards.
            Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
            Saved = Registry.Get34uFormSettingKeys(Title, Section).ToDictionary(Function(k) k, Function(k) Registry.Get34uFormSetting(Title, Section, k, ""))
            Main.Application.Database.Execute("UPDATE tblDaten SET Anzahl_Min = 3 WHERE ID_Art = 1")
            Main.Application.Database.Execute("UPDATE tblDaten SET Anzahl_Min = 8 WHERE ID_Art = 2")
            Dim Filter = FilterPanel(Page)
            Filter.IsVisible(ctlListeFilter.eFilterFields.Anzahl_Min) = True   ' as chosen in the panel's field menu
            CType(Filter.Controls.Find("txtAnzahl_Min", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "=<5"
            Closer.Start()
            CType(Filter.Controls.Find("cmdSetFilter2", True)(0), Button).PerformClick()
            Assert.Equal(1, Page.NumRows)
        Finally
            Closer.Dispose()
            If Saved IsNot Nothing Then
                Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
                For Each Key In Registry.Get34uFormSettingKeys(Title, Section)
                    If Saved.ContainsKey(Key) Then Registry.Save34uFormSetting(Title, Section, Key, Saved(Key)) Else Registry.Delete34uFormSetting(Title, Section, Key)
                Next
            End If
            Main?.Close()
            Main?.Dispose()
        End Try
    End Sub

    ' Fault: opening a BirdBase observation from the list turned its ring series (a text such as "X") into a Boolean and
    ' threw, and handed False on as the record's GUID; the BirdBase edit dialog never opened.
    <Fact>
    Public Sub EditBirdBaseItem_RingWithSeries_OpensEditDialog()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Dim Seen As New List(Of String)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                        Seen.Add(f.GetType.Name) : f.Close()
                                    Next
                                End Sub
        Try
            Main.Show()
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#}
            Assert.True(B.Store())
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            CountDone(Page)
            Closer.Start()
            GetType(ctlListe).GetMethod("EditBirdBaseItem", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Page, {B.GUID_Daten})
            Assert.Contains("frmEditBeobachtung", Seen)
        Finally
            Closer.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    Private Shared Iterator Function FindAll(C As Control) As IEnumerable(Of Control)
        For Each Child As Control In C.Controls
            Yield Child
            For Each Sub1 In FindAll(Child) : Yield Sub1 : Next
        Next
    End Function

End Class
