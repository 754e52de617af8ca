Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the master data edit dialogs on a PostgreSQL session.</summary>
Public Class Part003MasterDataTests

    Private Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_md003_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Function Field(Owner As Object, Name As String) As Object
        Return Owner.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Owner)
    End Function

    Private Shared Sub ClickOK(Owner As Object)
        Dim Footer = Field(Owner, "FormFooter")
        Footer.GetType.GetMethod("cmdOK_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Footer, {Nothing, EventArgs.Empty})
    End Sub

    ' Job: a collection (Sammlung) is renamed in its edit dialog; OK saves it and closes the dialog.
    <Fact>
    Public Sub EditSammlung_Rename_IsSaved()
        Dim App = NewSession()
        Dim S As New clsSammlung(App, "Herbar alt", "")
        Assert.True(S.Store())
        Using frm As New frmEditSammlung
            frm.Application = App
            frm.ID_Sammlung = S.ID_Sammlung
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.Equal("Herbar alt", Field(frm, "txtSammlung").Value)
            Field(frm, "txtSammlung").Value = "Herbar neu"
            ClickOK(frm)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal("Herbar neu", New clsSammlung(App, S.ID_Sammlung).Sammlung)
    End Sub

    ' Fault: the user dialog read its change log with SQL Server's TOP on PostgreSQL and failed to open.
    <Fact>
    Public Sub EditUser_PostgreSql_ShowsChangeLog()
        Dim App = NewSession()
        App.User.CreateAdmin(False)
        Dim Cn = CType(App.Database.OLEDBConnection, NpgsqlConnection)
        Dim GUID_User As Guid
        Using cmd As New NpgsqlCommand("SELECT GUID_User FROM tblUser WHERE Login='Admin'", Cn) : GUID_User = CType(cmd.ExecuteScalar, Guid) : End Using
        Using cmd As New NpgsqlCommand("INSERT INTO tblUserLog (GUID_UserLog, GUID_User, GUID_UserEdit, Tablename, Fieldname, ValueOld, ValueNew, Description, DomainUser, ChangeDate, LogText) VALUES (@g, @u, @u, 'tblUser', 'Login', 'alt', 'neu', '', '', now(), '')", Cn)
            cmd.Parameters.AddWithValue("g", Guid.NewGuid)
            cmd.Parameters.AddWithValue("u", GUID_User)
            cmd.ExecuteNonQuery()
        End Using
        Using frm As New frmEditUser
            frm.Application = App
            frm.GUID_User = GUID_User.ToString
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim Log = CType(Field(frm, "GridGroupingControlEditLogs").DataSource, DataTable)
            Assert.Equal("neu", Log.Rows.Cast(Of DataRow).Single()("ValueNew"))
        End Using
    End Sub

    ' Job: an observer still used by an observation is deleted through the delete wizard: the wizard
    ' hands back the chosen replacement and the observation moves to it (as ctlMasterData's delete does).
    <Fact>
    Public Sub AssiDeleteItem_ReplacesUsedObserver()
        Dim App = NewSession()
        Dim Cn = CType(App.Database.OLEDBConnection, NpgsqlConnection)
        Dim A = Guid.NewGuid, B = Guid.NewGuid, D = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@a, 'Alt', 0, 1), (@b, 'Neu', 0, 1); INSERT INTO tblDaten (GUID_Daten, GUID_Beobachter) VALUES (@d, @a)", Cn)
            cmd.Parameters.AddWithValue("a", A) : cmd.Parameters.AddWithValue("b", B) : cmd.Parameters.AddWithValue("d", D)
            cmd.ExecuteNonQuery()
        End Using
        Dim Old As New clsBeobachter(App, A.ToString)
        Using frm As New NORNERIO.MultiBaseCS.Assistents.frmAssiDeleteItem(App)
            frm.AddDeleteItem(Old)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            ' The replacement picker is modal; its pick is set as it would set it.
            GetType(NORNERIO.MultiBaseCS.Assistents.frmAssiDeleteItem).GetField("_GUID_Replace", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, B.ToString)
            GetType(NORNERIO.MultiBaseCS.Assistents.frmAssiDeleteItem).GetMethod("WizardControlPage1_FinishClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {Nothing, EventArgs.Empty})
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.True(Old.Delete(frm.GUID_Replace, frm.IsForceDelete))
        End Using
        Using cmd As New NpgsqlCommand("SELECT GUID_Beobachter FROM tblDaten WHERE GUID_Daten=@d", Cn)
            cmd.Parameters.AddWithValue("d", D)
            Assert.Equal(B, CType(cmd.ExecuteScalar, Guid))
        End Using
    End Sub

    Private Shared Sub AddSpecies(App As clsApplication)
        Using cmd As New NpgsqlCommand("INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel'); INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, Flag_Visible) VALUES (2001, @a, '4.0.0.2001', 'Turdus merula', 'Amsel', 4, 1), (2002, @b, '4.0.0.2002', 'Erithacus rubecula', 'Rotkehlchen', 4, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Guid.NewGuid)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Job: Stammdaten › Benutzerdefinierte SQL-Statements, "SQL-Statement ausführen": a stored statement that is no
    ' SELECT, INSERT, UPDATE or DELETE is refused to a user without the SQLUpdate right and handed on for one with it.
    <Fact>
    Public Sub UserSql_OtherStatement_NeedsUpdateRight()
        Dim App = NewSession()
        Using cmd As New NpgsqlCommand("INSERT INTO tblUserSQL (ID_SQL, SQLName, SQLStatement, ID_User, ID_TableType) VALUES (1, 'Leeren', 'TRUNCATE tblDaten', 1, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.ExecuteNonQuery()
        End Using
        Dim Raised As New List(Of String), Seen As New List(Of String)
        App.Version.AppType = clsEnums.eAppType.Server   ' as the start sets it
        Using Page As New ctlMasterData With {.Application = App}
            AddHandler Page.ExecuteSQLStatement, Sub(s, t) Raised.Add(s)
            Page.SetType(clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement)
            Assert.True(Page.SelectRow(Page.GetRowIndex("1")))
            For Each HasRight In {False, True}
                App.User.SQLUpdate = HasRight
                Using T = AnswerYes(Seen)
                    GetType(ctlMasterData).GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Page, {New ToolStripMenuItem With {.Tag = 10026}, EventArgs.Empty})
                End Using
            Next
        End Using
        Assert.Equal({"Sie besitzen keine Berechtigung für diese Aktion."}, Seen)
        Assert.Equal({"TRUNCATE tblDaten"}, Raised)
    End Sub

    ' Stammdaten › Beobachter, "Eintrag löschen": an official observer (owner above 0) is deleted for a user of its own
    ' owner or of the special owner, and refused to others.
    <Fact>
    Public Sub OfficialObserver_DeletedByOwnerOrSpecialOwnerOnly()
        Dim App = NewSession()
        Dim A = Guid.NewGuid, B = Guid.NewGuid, Text = ""
        Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, ID_Owner, Flag_Deleted, Flag_Visible) VALUES (@a, 701, 'Amt', 1, 0, 1), (@b, 702, 'Nordamt', 2, 0, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("a", A) : cmd.Parameters.AddWithValue("b", B)
            cmd.ExecuteNonQuery()
        End Using
        App.UserRights.ID_Owner = 0
        Assert.False(New clsBeobachter(App, B.ToString).CanDelete(Text))
        App.UserRights.ID_Owner = clsEnums.eSpecialOwner.otNorderen
        Assert.True(New clsBeobachter(App, A.ToString).Delete("", True))
        Assert.True(New clsBeobachter(App, A.ToString).Flag_Deleted)
    End Sub

    ' Job: the master data page lists the species of a category; one species is hidden through its context menu.
    <Fact>
    Public Sub MasterData_ListsSpecies_HidesOne()
        Dim App = NewSession()
        AddSpecies(App)
        Using Page As New ctlMasterData With {.Application = App}
            Page.SetType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMasterData.Voegel)
            Assert.Equal(2, Page.NumRows)
            Page.SelectRow(Page.GetRowIndex("2002"))
            Dim Item = New ToolStripMenuItem With {.Tag = 10003}
            GetType(ctlMasterData).GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Page, {Item, EventArgs.Empty})
        End Using
        Using cmd As New NpgsqlCommand("SELECT Flag_Visible FROM tblArten WHERE ID_Art=2002", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            Assert.Equal(0, CInt(cmd.ExecuteScalar))
        End Using
    End Sub

    ' Job: the module selection opens the Stammdaten page in the main window.
    <Fact>
    Public Sub Stammdaten_OpensFromMainWindow()
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim Cs = CStr(GetType(Part003Tests).GetMethod("NewDatabase", Flags).Invoke(Nothing, {False}))
        Dim Main = CType(GetType(Part003Tests).GetMethod("Start", Flags).Invoke(Nothing, {Cs, Nothing, ""}), frmMain)
        Try
            Main.Show()
            Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Stammdaten)
            System.Windows.Forms.Application.DoEvents()
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Assert.True(Page.Visible)
            Assert.Equal(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMasterData.AlleArten, Page.Type)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Stammdaten › Arten, "In Liste suchen": "sel" typed and Enter leaves only the Amsel in the species list (the bar
    ' finds names ending with the text); the text deleted and Enter, all species are back.
    <Fact>
    Public Sub Arten_SearchInList_ShowsMatchingSpecies()
        Dim Main = Part003NavigationTests.Start()
        Try
            AddSpecies(Main.Application)
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Assert.Equal(2, Page.NumRows)
            Dim Text = Page.Controls.Find("txtSuchtext", True)(0)
            ClickAt(Text, Text.ClientRectangle)
            For Each Args In {"type sel", "key Return", "key End BackSpace BackSpace BackSpace Return"}
                Using x = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False})
                    While Not x.HasExited : Application.DoEvents() : Threading.Thread.Sleep(20) : End While
                End Using
                For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                If Args = "key Return" Then Assert.Equal("Amsel", Page.Values("Art_Deutsch"))
            Next
            Assert.Equal(2, Page.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>Clicks the middle of Area of Owner with xdotool, holding the key Modifier down if one is given, as the user does.</summary>
    Friend Shared Sub ClickAt(Owner As Control, Area As Drawing.Rectangle, Optional Modifier As String = Nothing)
        ClickAt(Owner.PointToScreen(New Drawing.Point(Area.X + Area.Width \ 2, Area.Y + Area.Height \ 2)), Modifier)
    End Sub

    ' Job: Stammdaten › Beobachter, "Spaltenkonfiguration" (ribbon) or the grid menu's "Spaltenauswahl": a column ticked in
    ' the column selector, then OK; the grid shows its columns in the order it keeps them ("Ort" stood
    ' before "Nachname", "PLZ" after "Vorname").
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Beobachter_ColumnSelectorAddsColumn_HeadersInOrder(FromGridMenu As Boolean)
        Dim Main = Part003NavigationTests.Start()
        Dim Reg = Main.Application.NetObjects.Registry
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.UserControls.frmColumnSelection).FirstOrDefault(Function(x) x.Visible)
                                    Dim Rows = CType(f?.Controls.Find("DataGridView", True)(0), DataGridView)
                                    If Rows Is Nothing OrElse Rows.Rows.Count = 0 Then Return
                                    Answer.Stop()
                                    Dim Row = Rows.Rows.Cast(Of DataGridViewRow).First(Function(r) Not CBool(r.Cells(0).Value))
                                    Rows.FirstDisplayedScrollingRowIndex = Row.Index
                                    ClickAt(Rows, Rows.GetCellDisplayRectangle(0, Row.Index, False))
                                    Dim OK = f.Controls.Find("cmdOK", True)(0)
                                    ClickAt(OK, OK.ClientRectangle)
                                End Sub
        Try
            For Each k In {"Columns_4", "ColumnsPosition_4"} : Reg.Delete34uFormSetting(Main.Application.Version.AppTitle, "Forms.ctlMasterData", k) : Next
            Main.Show()
            Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Stammdaten)
            Application.DoEvents()
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Page.SetType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMasterData.Beobachter)
            Application.DoEvents()
            Answer.Start()
            Dim Grid = CType(Page.Controls.Find("GridGroupingEx", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            If FromGridMenu Then
                Grid.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Spaltenauswahl").PerformClick()
            Else
                Assert.True(Main.RunRibbonCommand(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Stammdaten_Spaltenkonfiguration))
            End If
            Application.DoEvents()
            Dim Kept = Grid.TableDescriptor.VisibleColumns.Cast(Of Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor).Select(Function(c) c.Name).ToList
            Assert.Equal(Kept, Grid.TableControl.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name).ToList)
            Assert.Equal(12, Kept.Count)
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
            For Each k In {"Columns_4", "ColumnsPosition_4"} : Reg.Delete34uFormSetting(Main.Application.Version.AppTitle, "Forms.ctlMasterData", k) : Next
        End Try
    End Sub

    ' Job: Stammdaten › Beobachter in a narrow window shows the observers from the first column with the horizontal
    ' scroll bar's thumb at the left; each click on the bar's right arrow scrolls one column on, and the thumb stands
    ' where the shown columns are.
    <Fact>
    Public Sub Beobachter_ScrollBarArrow_StepsOneColumn()
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim Cs = CStr(GetType(Part003Tests).GetMethod("NewDatabase", Flags).Invoke(Nothing, {False}))
        Dim Main = CType(GetType(Part003Tests).GetMethod("Start", Flags).Invoke(Nothing, {Cs, Nothing, ""}), frmMain)
        Try
            Main.Show()
            Main.WindowState = FormWindowState.Normal
            Main.Size = New Drawing.Size(640, 600)
            Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Stammdaten)
            Application.DoEvents()
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Page.SetType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMasterData.Beobachter)
            Application.DoEvents()
            Dim Table = CType(Page.Controls.Find("GridGroupingEx", True)(0), NORNERIO.Standard.Controls.GridGroupingEx).TableControl
            Dim Bar = Table.Controls.OfType(Of HScrollBar).Single
            Dim Shown = Table.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            Assert.True(Bar.Visible)
            Assert.Equal(0, Bar.Value)
            For k = 1 To 2
                Dim p = Bar.PointToScreen(New Drawing.Point(Bar.Width - Bar.Height \ 2, Bar.Height \ 2))
                Using x = Process.Start(New ProcessStartInfo("xdotool", "mousemove " & p.X & " " & p.Y & " click 1") With {.UseShellExecute = False})
                    While Not x.HasExited
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    End While
                End Using
                For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                Assert.Equal(Shown.Take(k).Sum(Function(c) c.Width), Bar.Value)
                Assert.Equal(Shown(k).Index, Table.HitTest(Table.RowHeadersWidth + 3, Table.ColumnHeadersHeight \ 2).ColumnIndex)
            Next
            Assert.True(Bar.Value < Bar.Maximum - Bar.LargeChange)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>Stammdaten > Beobachter with three observers in a 640 px window: the grid and its horizontal scroll bar.</summary>
    Private Shared Function OpenBeobachter(ByRef Main As frmMain, ByRef Bar As HScrollBar) As NORNERIO.Standard.Controls.GridGroupingEx
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim Cs = CStr(GetType(Part003Tests).GetMethod("NewDatabase", Flags).Invoke(Nothing, {False}))
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For n = 1 To 3
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@g, @b, 0, 1)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", "Beobachter " & n) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Main = CType(GetType(Part003Tests).GetMethod("Start", Flags).Invoke(Nothing, {Cs, Nothing, ""}), frmMain)
        Main.Show()
        Main.WindowState = FormWindowState.Normal
        Main.Size = New Drawing.Size(640, 600)
        Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.Stammdaten)
        Application.DoEvents()
        Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
        Page.SetType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMasterData.Beobachter)
        Application.DoEvents()
        Dim Grid = CType(Page.Controls.Find("GridGroupingEx", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
        Bar = Grid.TableControl.Controls.OfType(Of HScrollBar).Single
        Assert.True(Bar.Visible)
        Return Grid
    End Function

    Private Shared Sub ClickAt(p As Drawing.Point, Optional Modifier As String = Nothing)
        Dim Steps = {"keydown " & Modifier, "mousemove " & p.X & " " & p.Y & " click 1", "keyup " & Modifier}
        For Each Args In If(Modifier Is Nothing, Steps.Skip(1).Take(1), Steps)
            Using x = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False})
                While Not x.HasExited
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
            End Using
            For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
        Next
    End Sub

    ''' <summary>Position among the shown columns of the column at the grid's left edge.</summary>
    Private Shared Function FirstShown(Table As DataGridView, Shown As List(Of DataGridViewColumn)) As Integer
        Return Shown.FindIndex(Function(c) c.Index = Table.HitTest(Table.RowHeadersWidth + 3, Table.ColumnHeadersHeight \ 2).ColumnIndex)
    End Function

    ' Job: on Stammdaten > Beobachter in a narrow window, clicking the scroll bar's track right of the thumb until the
    ' thumb stands at the end shows the last column whole (the first column shown is the one from which the rest fits).
    <Fact>
    Public Sub Beobachter_ScrollBarTrackToEnd_ShowsLastColumn()
        Dim Main As frmMain = Nothing, Bar As HScrollBar = Nothing
        Try
            Dim Table = OpenBeobachter(Main, Bar).TableControl
            Dim Shown = Table.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            For k = 1 To 4 : ClickAt(Bar.PointToScreen(New Drawing.Point(Bar.Width - Bar.Height - 3, Bar.Height \ 2))) : Next
            Assert.Equal(Bar.Maximum - Bar.LargeChange + 1, Bar.Value)
            Dim p = FirstShown(Table, Shown)
            Dim Room = Table.ClientSize.Width - Table.RowHeadersWidth - Table.Controls.OfType(Of VScrollBar).Where(Function(v) v.Visible).Sum(Function(v) v.Width)
            Assert.True(Shown.Skip(p).Sum(Function(c) c.Width) <= Room)
            Assert.True(Shown.Skip(p - 1).Sum(Function(c) c.Width) > Room)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: on Stammdaten > Beobachter in a narrow window, after a sort by a column header (the grid scrolls on its own to
    ' its current cell) the thumb stands at the first shown column and one click on the right arrow steps one column.
    <Fact>
    Public Sub Beobachter_SortByHeader_ThumbAtFirstShownColumn()
        Dim Main As frmMain = Nothing, Bar As HScrollBar = Nothing
        Dim Grid As NORNERIO.Standard.Controls.GridGroupingEx = Nothing, Key = "", Saved As Object = Nothing
        Try
            Grid = OpenBeobachter(Main, Bar)
            Key = "HKEY_CURRENT_USER\Software\melrevik GmbH\" & Grid.AppTitle & "\FormSettings\" & Grid.RegistryName
            Saved = Microsoft.Win32.Registry.GetValue(Key, "ColumnsSorted_" & Grid.RegistryType, "")
            Dim Table = Grid.TableControl
            Dim Shown = Table.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            Dim Arrow = Bar.PointToScreen(New Drawing.Point(Bar.Width - Bar.Height \ 2, Bar.Height \ 2))
            ClickAt(Arrow)
            ClickAt(Arrow)
            ClickAt(Table.PointToScreen(New Drawing.Point(Table.RowHeadersWidth + 20, Table.ColumnHeadersHeight \ 2)))
            Assert.NotNull(Table.SortedColumn)
            Dim p = FirstShown(Table, Shown)
            Assert.Equal(Shown.Take(p).Sum(Function(c) c.Width), Bar.Value)
            ClickAt(Arrow)
            Assert.Equal(p + 1, FirstShown(Table, Shown))
        Finally
            If Key <> "" Then Microsoft.Win32.Registry.SetValue(Key, "ColumnsSorted_" & Grid.RegistryType, If(Saved, ""))
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ''' <summary>A timer that notes the text of each message box shown while it runs and answers it with its Yes button (else closes it).</summary>
    Private Shared Function AnswerYes(Seen As List(Of String)) As Timer
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox) AndAlso x.Visible).ToList()
                                   Seen.Add(CStr(m.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m)))
                                   Dim Yes = m.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse {"YES", "JA"}.Contains(b.Text.Replace("&", "").ToUpper))
                                   If Yes IsNot Nothing Then Yes.PerformClick() Else m.Close()
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    ''' <summary>Selects the row of Key on the Stammdaten page and runs the ribbon's "Eintrag löschen"; returns the texts of the message boxes (answered Yes).</summary>
    Private Shared Function DeleteRow(Main As frmMain, Page As ctlMasterData, Key As Guid) As List(Of String)
        Dim Seen As New List(Of String)
        Assert.True(Page.SelectRow(Page.GetRowIndex(Key.ToString)))
        Application.DoEvents()
        Using T = AnswerYes(Seen)
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Stammdaten_EintragLoeschen))
            Application.DoEvents()
        End Using
        Return Seen
    End Function

    ' Job: as the Admin account (Datenbankadministrator, group 4, loaded as the start loads it), Stammdaten ›
    ' Beobachter "Eintrag löschen" deletes the selected observer after the question; Stammdaten › Benutzer refuses to
    ' delete the Admin row ("Der Benutzer [Admin] kann nicht gelöscht werden.") and the row stays; there, two users
    ' selected, the grid menu's "Ausgewählte Einträge bearbeiten": in its dialog the field Abteilung, "Kartierung" typed,
    ' OK → both users hold it in tblUser.
    <Fact>
    Public Sub AdminAccount_DeletesObserver_AdminRowStays_BulkEditsUsers()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = Application.OpenForms.OfType(Of frmEditDataUser).FirstOrDefault(Function(x) x.Visible AndAlso Field(x, "cboField").Value <> "")
                                    If f Is Nothing Then Return
                                    Answer.Stop()
                                    Seen.Add(f.Text)
                                    Field(f, "cboField").Value = CInt(clsEnums.eEditDataFieldUser.Abteilung).ToString
                                    Field(f, "txtWertText").Value = "Kartierung"
                                    ClickOK(f)
                                End Sub
        Try
            Dim App = Main.Application
            App.User.CreateAdmin(False)
            Assert.True(App.User.LoadAdmin())
            App.User.UseLogin = True        ' user management on: the Benutzer list may be edited
            Assert.True(App.User.Store())
            Dim Users = {"berg", "dorn"}.Select(Function(l) New clsUser(App) With {.Login = l, .UserName = l}).ToList
            For Each u In Users : Assert.True(u.Store()) : Next
            Dim Carl = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@a, 'Anna Berg', 0, 1), (@c, 'Carl Dorn', 0, 1)", c)
                    cmd.Parameters.AddWithValue("a", Guid.NewGuid) : cmd.Parameters.AddWithValue("c", Carl) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Page.SetType(clsEnums.eMasterData.Beobachter)
            Assert.StartsWith("Möchten Sie den ausgewählten Beobachter wirklich löschen?", DeleteRow(Main, Page, Carl).Single)
            Assert.Equal(-1, Page.GetRowIndex(Carl.ToString))
            Assert.Equal(1L, CLng(Part003RibbonTests.Scalar(Cs, "SELECT COUNT(*) FROM tblBeobachter WHERE Flag_Deleted = 0 AND Beobachter IN ('Anna Berg', 'Carl Dorn')")))

            Page.SetType(clsEnums.eMasterData.User)
            Dim Admin = Guid.Parse(App.User.GUID_User)
            Assert.Equal("Der Benutzer [Admin] kann nicht gelöscht werden.", DeleteRow(Main, Page, Admin).Last)
            Assert.NotEqual(-1, Page.GetRowIndex(Admin.ToString))
            Assert.True(New clsUser(App).LoadAdmin())
            Dim Grid = CType(Page.Controls.Find("GridGroupingEx", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Grid.Table.SelectedRecords.Clear()
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.Where(Function(r) Users.Any(Function(u) Guid.Parse(u.GUID_User) = Guid.Parse(r.GetValue("GUID_User").ToString))).ToArray)
            Assert.Equal(2, Grid.Table.SelectedRecords.Count)
            Answer.Start()
            Grid.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Ausgewählte Einträge bearbeiten").PerformClick()
            Application.DoEvents()
            Assert.Single(Seen)
            Assert.Equal(2L, CLng(Part003RibbonTests.Scalar(Cs, "SELECT COUNT(*) FROM tblUser WHERE Abteilung = 'Kartierung' AND Login IN ('berg', 'dorn')")))
        Finally
            Answer.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Stammdaten › Sammlung "Eintrag löschen": a user of the lower group Erfasser is refused ("Sie besitzen
    ' keine Berechtigung für diese Aktion.") and the collection stays; the Admin account's group 4 deletes it.
    <Fact>
    Public Sub Sammlung_Delete_ErfasserRefused_AdminAccountDeletes()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Try
            Dim App = Main.Application
            Dim S As New clsSammlung(App, "Herbar", "")
            Assert.True(S.Store())
            Dim Key = Guid.Parse(S.GUID_Sammlung)
            Main.Show()
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Stammdaten)
            Dim Page = Assert.IsType(Of ctlMasterData)(Main.Page)
            Page.SetType(clsEnums.eMasterData.Sammlung)
            App.User.UserGroup = clsEnums.eUserGroup.Erfasser_2
            Assert.Equal({"Sie besitzen keine Berechtigung für diese Aktion."}, DeleteRow(Main, Page, Key))
            Assert.NotEqual(-1, Page.GetRowIndex(Key.ToString))
            App.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4
            Assert.StartsWith("Möchten Sie die ausgewählte Sammlung wirklich löschen?", DeleteRow(Main, Page, Key).Single)
            Assert.Equal(-1, Page.GetRowIndex(Key.ToString))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
