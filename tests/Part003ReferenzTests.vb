Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the reference list maintenance page (Referenzlistenpflege) in the main window.</summary>
Public Class Part003ReferenzTests

    ''' <summary>Points the reference service proxy (002 My.Settings) at the local stand-in.</summary>
    Private Shared Sub SetServiceUrl(Url As String)
        Dim t = GetType(clsApplication).Assembly.GetType("NORNERIO.MultiBaseCS.BaseClasses.My.MySettings")
        Dim Settings = t.GetProperty("Default").GetValue(Nothing)
        t.GetProperty("Item", New Type() {GetType(String)}).SetValue(Settings, Url, New Object() {"AK_MultiBaseCS_BaseClasses_MBCS_Referenz_MBCS_Referenz"})
    End Sub

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True).First, T)
    End Function

    ''' <summary>
    ''' Starts the program on a reference database with one species, signs in to the reference service (stand-in)
    ''' with the given rights, opens the reference list page, renames the species there and saves; returns the
    ''' German name stored afterwards.
    ''' </summary>
    Private Shared Function EditSpeciesName(Rights As ReferenzServiceStandIn.ReferenzServer.UserRights) As String
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim Cs = CStr(GetType(Part003Tests).GetMethod("NewDatabase", Flags).Invoke(Nothing, {False}))
        Using Server As New ReferenzServiceStandIn.ReferenzServer
            Server.Start()
            Server.AddUser("ref-user", Rights)
            SetServiceUrl(Server.ServiceUrl)
            Dim Main = CType(GetType(Part003Tests).GetMethod("Start", Flags).Invoke(Nothing, {Cs, Nothing, ""}), frmMain)
            Dim App = Main.Application
            Try
                Using c As New NpgsqlConnection(Cs)
                    c.Open()
                    Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS_Referenz (ID INT); INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel'); INSERT INTO tblArtengruppen (ID_Gruppe, Gruppe, Gruppe_wiss) VALUES (1, 'Drosseln', 'Turdidae'); " &
                                                   "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Gruppe, Flag_Visible) VALUES (2001, @g, '4.1', 'Turdus merula', 'Amsel', 4, 1, 1)", c)
                        cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                App.Optionen.RefListPflege.UseConnectionStringDataBase = True
                App.Optionen.RefListPflege.ConnectionStringReferenz = "Provider=NPGSQL;" & Cs
                App.AuthServer_AccessToken = "ref-user"
                Main.Show()
                Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.ReferenzPflege)
                System.Windows.Forms.Application.DoEvents()
                Dim Page = Assert.IsType(Of ctlReferenzEditor)(Main.Page)
                Assert.True(Page.Visible)
                Assert.True(Page.IsReferenzDB)
                Assert.Equal(ctlReferenzEditor.eDisplayType.Arten, Page.DisplayType)

                Dim Arten = Find(Of ctlReferenzEditArten)(Page, "ctlReferenzEditArten")
                Arten.GotoArt("", 2001)
                Dim Node = CType(Find(Of TreeView)(Arten, "trvArten").SelectedNode.Tag, clsArtNodeData)
                Assert.Equal("Turdus merula", Node.Art_Wissenschaftlich)

                Dim Art = Find(Of ctlReferenzEditArt)(Arten, "CtlReferenzEditArt")
                Dim txtArtDeutsch = Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Art, "txtArtDeutsch")
                Assert.Equal("Amsel", txtArtDeutsch.Value)
                txtArtDeutsch.Value = "Schwarzdrossel"
                Assert.True(Art.Store())
                Using c As New NpgsqlConnection(Cs)
                    c.Open()
                    Using cmd As New NpgsqlCommand("SELECT Art_Deutsch FROM tblArten WHERE ID_Art=2001", c)
                        Return CStr(cmd.ExecuteScalar)
                    End Using
                End Using
            Finally
                App.AuthServer_AccessToken = ""
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Function

    ' Job: the module selection opens the reference list page on a reference database; it lists a species of the
    ' reference list in its tree and saves an edit of its German name (the reference service grants the rights).
    <Fact>
    Public Sub ReferenzPflege_ListsSpecies_SavesEdit()
        Assert.Equal("Schwarzdrossel", EditSpeciesName(New ReferenzServiceStandIn.ReferenzServer.UserRights With {.IsAdmin = True}))
    End Sub

    ' Job: after a species import (ribbon ImportData) changed the shown taxon's author, the taxon shows the imported
    ' author, and choosing another node in the tree keeps it (the old value is not written back).
    <Fact>
    Public Sub ReferenzPflege_ImportData_ShownTaxonShowsImport()
        Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Dim Cs = CStr(GetType(Part003Tests).GetMethod("NewDatabase", Flags).Invoke(Nothing, {False}))
        Using Server As New ReferenzServiceStandIn.ReferenzServer
            Server.Start()
            Server.AddUser("ref-user", New ReferenzServiceStandIn.ReferenzServer.UserRights With {.IsAdmin = True})
            SetServiceUrl(Server.ServiceUrl)
            Dim Main = CType(GetType(Part003Tests).GetMethod("Start", Flags).Invoke(Nothing, {Cs, Nothing, ""}), frmMain)
            Dim App = Main.Application
            Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "p003r_" & Guid.NewGuid().ToString("N") & ".ods")
            Dim Ticker As New Timer With {.Interval = 200}
            Try
                Using c As New NpgsqlConnection(Cs)
                    c.Open()
                    Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS_Referenz (ID INT); INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel'); INSERT INTO tblArtengruppen (ID_Gruppe, Gruppe, Gruppe_wiss) VALUES (1, 'Drosseln', 'Turdidae'); " &
                                                   "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Gruppe, Flag_Visible) VALUES (2001, @g, '4.1', 'Turdus merula', 'Amsel', 4, 1, 1); " &
                                                   "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, ID_Parent, ID_Kategorie, ID_Gruppe, Flag_Visible) VALUES (2004, gen_random_uuid(), '4.1.2004', 'Turdus merula merula', 2001, 4, 1, 1), (1005, gen_random_uuid(), '4.1.2004.1005', 'Turdus merula aterrimus', 2004, 4, 1, 1)", c)
                        cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                App.Optionen.RefListPflege.UseConnectionStringDataBase = True
                App.Optionen.RefListPflege.ConnectionStringReferenz = "Provider=NPGSQL;" & Cs
                App.AuthServer_AccessToken = "ref-user"
                Main.Show()
                Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.ReferenzPflege)
                System.Windows.Forms.Application.DoEvents()
                Dim Page = Assert.IsType(Of ctlReferenzEditor)(Main.Page)
                Dim Arten = Find(Of ctlReferenzEditArten)(Page, "ctlReferenzEditArten")
                Arten.GotoArt("", 2001)
                Dim txtAutor = Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(Find(Of ctlReferenzEditArt)(Arten, "CtlReferenzEditArt"), "txtAutor")
                Assert.Equal("", txtAutor.Value)

                ' ImportData from a species file with the author, answered in the import assistant.
                Dim ArtenDatei As New DataTable("tblArten")
                ArtenDatei.Columns.Add("Art_Wissenschaftlich") : ArtenDatei.Columns.Add("Autor")
                ArtenDatei.Rows.Add("Turdus merula", "Linnaeus, 1758")
                Assert.True(New NORNERIO.Standard.Controls.clsODS().DataTableToODS(ArtenDatei, Datei))
                Dim Seen As Form = Nothing
                AddHandler Ticker.Tick, Sub()
                                            Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                            If f Is Nothing OrElse f Is Seen Then Return
                                            If Seen IsNot Nothing Then f.Close() : Return
                                            Seen = f
                                            Find(Of NORNERIO.Standard.Controls.DevEx.EingabeFileDialog)(f, "txtImportFile").Value = Datei
                                            f.GetType.GetMethod("txtImportFile_FileDialogFinished", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                                            Dim Fields = Find(Of DevExpress.XtraEditors.CheckedListBoxControl)(f, "lstFields")
                                            For i = 0 To Fields.Items.Count - 1 : Fields.SetItemChecked(i, True) : Next
                                            Find(Of NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)(f, "cboCheckData").Value = "0"
                                            f.DialogResult = DialogResult.OK
                                        End Sub
                Ticker.Start()
                Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Referenzpflege_ImportData))
                Ticker.Stop()
                Assert.StartsWith("frmAssiImportReferenzDataBase", Seen.GetType.Name)
                Assert.Equal("Linnaeus, 1758", txtAutor.Value)
                ' The import gave the taxon its full code 4.1.0.2001; its descendants' codes take it in place of the old prefix 4.1.
                Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT string_agg(SystemCode, ' ' ORDER BY ID_Art) FROM tblArten WHERE ID_Art IN (1005, 2001)", c)
                    c.Open()
                    Assert.Equal("4.1.0.2001.2004.1005 4.1.0.2001", CStr(cmd.ExecuteScalar))
                End Using

                ' Another node (the category) is chosen in the tree.
                Dim Tree = Find(Of TreeView)(Arten, "trvArten")
                GetType(ctlReferenzEditArten).GetMethod("trvArten_NodeMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Arten, {Tree, New TreeNodeMouseClickEventArgs(Tree.Nodes(0), MouseButtons.Left, 1, 0, 0)})
                Using c As New NpgsqlConnection(Cs)
                    c.Open()
                    Using cmd As New NpgsqlCommand("SELECT Autor FROM tblArten WHERE ID_Art=2001", c)
                        Assert.Equal("Linnaeus, 1758", CStr(cmd.ExecuteScalar))
                    End Using
                End Using
            Finally
                Ticker.Dispose()
                IO.File.Delete(Datei)
                App.AuthServer_AccessToken = ""
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Rule: the protection status section of the species page without a species leaves its Remove header button
    ' disabled, so it cannot be clicked on no species.
    <Fact>
    Public Sub ReferenzPflege_SchutzstatusWithoutSpecies_RemoveButtonDisabled()
        Dim App = Part002DataTests.NewSession()
        Using Ctl As New DevEx.ctlReferenzEditArtDataSchutzstatus With {.Application = App, .ReferenzEditor = New clsReferenzEditor(App)}
            Ctl.RefreshData()
            Dim Root = Find(Of DevExpress.XtraLayout.LayoutControl)(Ctl, "LayoutMain").Root
            Assert.False(NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, "Entfernen").Enabled)
        End Using
    End Sub

    ' Rule: species data are written only with the edit rights the reference service grants; a user of the
    ' service without them keeps the stored name.
    <Fact>
    Public Sub ReferenzPflege_WithoutEditRights_DoesNotSave()
        Assert.Equal("Amsel", EditSpeciesName(New ReferenzServiceStandIn.ReferenzServer.UserRights))
    End Sub

End Class
