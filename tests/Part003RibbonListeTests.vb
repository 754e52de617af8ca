Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the main window's Liste tab (ctlListe): filter panel, SQL filter bar and bulk-edit wizard reached by its commands.</summary>
Public Class Part003RibbonListeTests

    ''' <summary>The page's form settings (side panel, SQL filter bar, filter panel values) the commands store per user.</summary>
    Private Shared ReadOnly SettingKeys As String() = {"Forms.ctlListe", "Forms.ctlListeFilter", "UserControls.Beobachtungen_List"}

    Private Shared Function SaveSettings(Main As frmMain) As Dictionary(Of String, Dictionary(Of String, Object))
        Dim Result As New Dictionary(Of String, Dictionary(Of String, Object))
        For Each Name In SettingKeys
            Dim Values As New Dictionary(Of String, Object)
            Using Key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SettingsPath(Main, Name))
                If Key IsNot Nothing Then
                    For Each v In Key.GetValueNames : Values(v) = Key.GetValue(v) : Next
                End If
            End Using
            Result(Name) = Values
        Next
        Return Result
    End Function

    Private Shared Sub RestoreSettings(Main As frmMain, Saved As Dictionary(Of String, Dictionary(Of String, Object)))
        For Each Entry In Saved
            Using Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SettingsPath(Main, Entry.Key))
                For Each v In Key.GetValueNames
                    If Not Entry.Value.ContainsKey(v) Then Key.DeleteValue(v, False)
                Next
                For Each v In Entry.Value : Key.SetValue(v.Key, v.Value) : Next
            End Using
        Next
    End Sub

    Private Shared Function SettingsPath(Main As frmMain, Name As String) As String
        Return "Software\melrevik GmbH\" & Main.Application.Version.AppTitle & "\FormSettings\" & Name
    End Function

    ''' <summary>Main window on a new database with observations of the given species, Liste page shown with all of them.</summary>
    Private Shared Function OpenListe(Main As frmMain, Cs As String, ParamArray Arten() As Integer) As ctlListe
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each Art In Arten
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art) VALUES (@g, @a)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("a", Art) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Liste)
        Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
        Part003ListeTests.CountDone(Page)   ' the Liste loads and counts when opened
        Assert.Equal("Liste", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
        Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
        Assert.Equal(Arten.Length, Page.NumRows)
        Part003ListeTests.CountDone(FindAll(Page).OfType(Of Beobachtungen_List).First)
        Return Page
    End Function

    ''' <summary>A menu of the list (a WithEvents member: a non-public property).</summary>
    Private Shared Function ListMenu(List As Beobachtungen_List, Name As String) As ContextMenuStrip
        Return CType(GetType(Beobachtungen_List).GetProperty(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(List), ContextMenuStrip)
    End Function

    Private Shared Iterator Function FindAll(C As Control) As IEnumerable(Of Control)
        For Each Child As Control In C.Controls
            Yield Child
            For Each Sub1 In FindAll(Child) : Yield Sub1 : Next
        Next
    End Function

    ''' <summary>A timer that closes every modal dialog shown and notes its type.</summary>
    Private Shared Function Closer(Seen As List(Of String)) As Timer
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                   Seen.Add(f.GetType.Name) : f.Close()
                               Next
                           End Sub
        Return T
    End Function

    ' Job: the Liste tab's "Filterbereich" command shows the filter panel; a species condition set there narrows the list.
    <Fact>
    Public Sub FilterPanelCommand_ShowsPanel_FilterNarrowsList()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Saved = SaveSettings(Main)
        Try
            Main.Show()
            Dim Page = OpenListe(Main, Cs, 1, 1, 2)
            Page.DetailMode = ctlListe.eDetailMode.None
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_Filter_Form))
            Dim Panel = FindAll(Page).OfType(Of ctlListeFilter).Single
            Assert.True(Panel.Visible)
            Assert.True(CType(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_Liste_Filter_Form), DevExpress.XtraBars.BarButtonItem).Down)

            ' The species search puts the finished condition into the field's Tag.
            Panel.Controls.Find("txtArt", True)(0).Tag = "tblDaten.ID_Art=2"
            CType(Panel.Controls.Find("cmdSetFilter2", True)(0), Button).PerformClick()
            Assert.Equal(1, Page.NumRows)
            Assert.Equal(clsBeobachtungenList.eFilterModus.FilterForm, Page.FilterModus)
            ' as a user, who sees the hit count before the next click: the list counts on its connection in the background
            Part003ListeTests.CountDone(FindAll(Page).OfType(Of Beobachtungen_List).First)

            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_Filter_entfernen))
            Assert.Equal(3, Page.NumRows)
        Finally
            RestoreSettings(Main, Saved)
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: "Beobachtungen bearbeiten" (the tab's command and the list's menu entry, id 200024) opens the bulk-edit
    ' wizard for the two observations selected.
    <Fact>
    Public Sub EditCommands_TwoSelected_OpenBulkEditWizard()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim T = Closer(Seen)
        Try
            Main.Show()
            Dim Page = OpenListe(Main, Cs, 1, 1, 2)
            Dim Grid = FindAll(Page).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Take(2))
            Assert.Equal(2, Page.NumSelected)
            T.Start()

            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_EintragBearbeiten))
            Assert.Equal({"frmAssiBeobachtungenEdit"}, Seen)

            Dim List = FindAll(Page).OfType(Of Beobachtungen_List).First
            Dim Menu = ListMenu(List, "_ContextMenu")
            Dim Item = Menu.Items.Find("cCMenu_List_EditData", False).Single
            Assert.Equal("Beobachtungen bearbeiten", Item.Text)
            Item.PerformClick()
            Assert.Equal({"frmAssiBeobachtungenEdit", "frmAssiBeobachtungenEdit"}, Seen)
        Finally
            T.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the tab's "Filter SQL" command shows the SQL filter bar; its menu's "Prompt für KI erstellen" opens the KI prompt.
    <Fact>
    Public Sub SqlFilterCommand_ShowsBar_WhoseMenuOpensKIPrompt()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Saved = SaveSettings(Main)
        Dim Seen As New List(Of String)
        Dim T = Closer(Seen)
        Try
            Main.Show()
            Dim Page = OpenListe(Main, Cs, 1)
            Page.IsShowSQLFilter = False
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_Filter_SQL))
            Assert.True(Page.IsShowSQLFilter)
            Dim Bar = FindAll(Page).OfType(Of NORNERIO.Standard.Controls.FilterBar).Single
            Assert.True(Bar.Visible)

            Dim List = FindAll(Page).OfType(Of Beobachtungen_List).First
            Dim Menu = ListMenu(List, "_ContextMenuFilterBar")
            T.Start()
            Menu.Items.Find("cCMenu_FilterBar_KIPrompt", False).Single.PerformClick()
            Assert.Equal({"frmPromptInput"}, Seen)
        Finally
            T.Dispose()
            RestoreSettings(Main, Saved)
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the list menu's "Umkreissuche" around the selected observation, with a radius typed into its
    ' dialog (500 m), narrows the list to the observations within that radius (the 1000 m offered would keep the third).
    <Fact>
    Public Sub Umkreissuche_TypedRadius_ListKeepsObservationsWithin()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Saved = SaveSettings(Main)
        Dim Seen As New List(Of String)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               T.Stop()
                               Dim Dlg = Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.frmInput).FirstOrDefault(Function(x) x.Visible)
                               If Dlg IsNot Nothing Then
                                   StandInClickTests.MouseClick(FindAll(Dlg).First(Function(b) b.Visible AndAlso (TypeOf b Is TextBox OrElse TypeOf b Is ComboBox)))
                                   Using x = Process.Start(New ProcessStartInfo("xdotool", "key End BackSpace BackSpace BackSpace BackSpace BackSpace type 500") With {.UseShellExecute = False})
                                       x.WaitForExit()
                                   End Using
                                   For i = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                                   StandInClickTests.MouseClick(Dlg.Controls.Find("cmdOK", True)(0))
                               Else
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                       Seen.Add(f.GetType.Name) : f.Close()
                                   Next
                               End If
                               T.Start()
                           End Sub
        Try
            Main.Show()
            ' at 10°E 52°N: the selected one and ones about 275 m, 690 m and 2 km east of it
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                For Each x In {10.0, 10.004, 10.01, 10.03}
                    Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art, xWGS84, yWGS84) VALUES (@g, 1, @x, 52)", c)
                        cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("x", x) : cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Page)   ' the Liste loads and counts when opened
            Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
            Assert.Equal(4, Page.NumRows)
            Dim List = FindAll(Page).OfType(Of Beobachtungen_List).First
            Part003ListeTests.CountDone(List)
            Dim Grid = FindAll(Page).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            ' the list selects its first row on loading; the user's click selects the one at 10°E instead
            Grid.Table.SelectedRecords.Clear()
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Where(Function(r) CDbl(r.GetValue("xWGS84")) = 10.0).ToArray)
            T.Start()
            ListMenu(List, "_ContextMenu").Items.Find("cCMenu_List_SpatialQuery", False).Single.PerformClick()
            Assert.Empty(Seen)
            Assert.Equal(2, Page.NumRows)
        Finally
            T.Dispose()
            RestoreSettings(Main, Saved)
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the tab's "Filtermarkierung" lists the observations marked in the user's filter table (PostgreSQL).
    <Fact>
    Public Sub FiltermarkierungCommand_ListsMarkedObservations()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim T = Closer(Seen)
        Try
            Main.Show()
            Dim Page = OpenListe(Main, Cs, 1, 1, 2)
            ' marked as the Auswertung's "Filtermarkierung einschalten" marks them
            Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT GUID_Daten::text FROM tblDaten WHERE ID_Art=2", c)
                c.Open()
                Main.Application.NetObjects.Functions.Set_Flag_Filter(Main.Application, New List(Of String) From {CStr(cmd.ExecuteScalar)})
            End Using
            T.Start()
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Liste_Filter_Filtermarkierung))
            Assert.Empty(Seen)
            Assert.Equal(1, Page.NumRows)
        Finally
            T.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the list menu's "Zum Etikettendruck hinzufügen" (the page's AddToEtikettendruck) shows the Etiketten page with a
    ' label of the selected observation.
    <Fact>
    Public Sub AddToEtikettendruck_ShowsEtikettenWithTheLabel()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Part003NavigationTests.SaveObservations(Main, Cs, 1)
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Page = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Page)   ' the Liste loads and counts when opened
            Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
            Dim Grid = FindAll(Page).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Take(1))
            ListMenu(FindAll(Page).OfType(Of Beobachtungen_List).First, "_ContextMenu").Items.Find("cCMenu_List_AddToEtiketten", False).Single.PerformClick()

            Dim Etiketten = Assert.IsType(Of ctlEtiketten)(Main.Page)
            Dim Labels = FindAll(Etiketten).OfType(Of Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl).First
            Assert.Equal("Hyla", Labels.Table.Records(0).GetValue("Zeile 1").ToString)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: in a narrow window, "Spaltenkonfiguration" chosen from the tab's overflow list closes the list
    ' before the column selector opens, and a sub-menu's entry closes it too (the list stood painted over the page).
    <Fact>
    Public Sub OverflowListCommand_ClosesTheListBeforeItsDialog()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Strip As ToolStrip = Nothing, ListOpen As New List(Of Boolean)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                   ListOpen.Add(Strip.OverflowButton.DropDown.Visible) : f.Close()
                               Next
                           End Sub
        Try
            Main.Show()
            Main.WindowState = FormWindowState.Normal
            Main.Size = New Drawing.Size(640, 600)
            OpenListe(Main, Cs, 1)
            Main.Ribbon.Aktualisieren()
            Strip = Main.Ribbon.SelectedTab.Controls.OfType(Of ToolStrip).Single
            Dim Item = Strip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Spaltenkonfiguration")
            Assert.True(Item.IsOnOverflow)
            Part003MasterDataTests.ClickAt(Strip, Strip.OverflowButton.Bounds)
            Assert.True(Strip.OverflowButton.DropDown.Visible)
            T.Start()
            Part003MasterDataTests.ClickAt(Strip.OverflowButton.DropDown, Item.Bounds)
            Assert.Equal({False}, ListOpen)
            ' and after an entry of a sub-menu of the list (the list stood there for the rest of the session)
            Dim Menu = CType(Strip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "DetailModus"), ToolStripDropDownItem)
            Part003MasterDataTests.ClickAt(Strip, Strip.OverflowButton.Bounds)
            Part003MasterDataTests.ClickAt(Strip.OverflowButton.DropDown, Menu.Bounds)
            Part003MasterDataTests.ClickAt(Menu.DropDown, Menu.DropDownItems(0).Bounds)
            Assert.False(Menu.DropDown.Visible)
            Assert.False(Strip.OverflowButton.DropDown.Visible)
        Finally
            T.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
