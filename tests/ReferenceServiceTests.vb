Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>The species route of a new database, the reference service stand-in, the session user without user management.</summary>
Public Class ReferenceServiceTests

    Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static

    Private Shared Function NewDatabase() As String
        Return CStr(GetType(Part003Tests).GetMethod("NewDatabase", Flags).Invoke(Nothing, {False}))
    End Function

    Private Shared Function Start(Cs As String) As frmMain
        Return CType(GetType(Part003Tests).GetMethod("Start", Flags).Invoke(Nothing, {Cs, Nothing, ""}), frmMain)
    End Function

    Private Shared Sub Exec(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    Private Shared Function Scalar(Cs As String, Sql As String) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : Return cmd.ExecuteScalar : End Using
        End Using
    End Function

    ''' <summary>Answers the modal dialogs that open while an action runs, one step per dialog (others are closed).</summary>
    Private Class Answers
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
                                        Seen.Add(f.GetType.Name & ": " & f.Text)
                                        If _Steps.Count = 0 Then f.Close() Else _Steps.Dequeue()(f)
                                    End Sub
            _Timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>Points the reference service proxy (002 My.Settings) at the given address.</summary>
    Private Shared Sub SetServiceUrl(Url As String)
        Dim t = GetType(clsApplication).Assembly.GetType("NORNERIO.MultiBaseCS.BaseClasses.My.MySettings")
        Dim Settings = t.GetProperty("Default").GetValue(Nothing)
        t.GetProperty("Item", New Type() {GetType(String)}).SetValue(Settings, Url, New Object() {"AK_MultiBaseCS_BaseClasses_MBCS_Referenz_MBCS_Referenz"})
    End Sub

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True).First, T)
    End Function

    ' Job: with user management off (a new database), the start makes the database's admin account the
    ' session user, so the rights checks of Stammdaten deletes (Admin group) and Korrektureintrag pass.
    <Fact>
    Public Sub Start_WithoutUserManagement_SessionUserIsAdmin()
        Dim Main = Start(NewDatabase())
        Try
            Dim App = Main.Application
            Assert.False(CBool(App.UseLogin))
            Assert.Equal(clsEnums.eUserGroup.DatenbankAdmin_4, App.User.UserGroup)
            Assert.NotEqual("", If(App.User.GUID_User, "").Trim)
            Assert.True(App.User.EditKorrekturItems)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the species route of a new database. With the reference service granting the rights, the project
    ' database chosen as reference database in Optionen counts at once (no restart), and EintragNeu adds two taxa under
    ' the group of the new list selected in the tree (a group without species yet); ImportData then updates them from a file.
    <Fact>
    Public Sub SpeciesRoute_OptionsThenEintragNeu_AddsTaxaToNewList()
        Dim Cs = NewDatabase()
        Using Server As New ReferenzServiceStandIn.ReferenzServer
            Server.Start()
            Server.AddUser("ref-admin", New ReferenzServiceStandIn.ReferenzServer.UserRights With {.IsAdmin = True})
            SetServiceUrl(Server.ServiceUrl)
            Dim Main = Start(Cs)
            Dim App = Main.Application
            Dim Saved As clsRefListPflege = Nothing
            Try
                Exec(Cs, "CREATE TABLE MultiBaseCS_Referenz (ID INT); INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel'); INSERT INTO tblArtengruppen (ID_Gruppe, ID_Kategorie, Gruppe, Gruppe_wiss) VALUES (1, 4, 'Drosseln', 'Turdidae'); INSERT INTO tblArtenTyp (ID_ArtenTyp, ID_Sort, Artentyp) VALUES (140, 140, 'Art')")
                App.AuthServer_AccessToken = "ref-admin"
                Saved = New clsRefListPflege(App) ' the registry's reference-list options, put back at the end
                Main.Show()
                ' Optionen > Referenzlistenpflege: the project database (the dialog stores its own copy of the options, then OK).
                Using Steps As New Answers(Sub(f)
                                               Dim o As New clsRefListPflege(App) With {.UseConnectionStringDataBase = True, .ConnectionStringReferenz = "Provider=NPGSQL;" & Cs}
                                               o.Store()
                                               f.DialogResult = DialogResult.OK
                                           End Sub)
                    Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_AppMenu_Optionen)
                End Using
                Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.ReferenzPflege)
                System.Windows.Forms.Application.DoEvents()
                Dim Page = Assert.IsType(Of ctlReferenzEditor)(Main.Page)
                Assert.True(Page.IsReferenzDB)

                Dim Arten = Find(Of ctlReferenzEditArten)(Page, "ctlReferenzEditArten")
                Dim Tree = Find(Of TreeView)(Arten, "trvArten")
                ' EintragNeu (ribbon) under the group "Drosseln" of the new list, answered in the add dialog.
                Dim Kategorie = Assert.Single(Tree.Nodes.Cast(Of TreeNode))
                Kategorie.Expand()
                Assert.True(Kategorie.Nodes.Count > 0, "no group: " & Kategorie.Text)
                Tree.SelectedNode = Assert.Single(Kategorie.Nodes.Cast(Of TreeNode))
                For Each Name In {"Turdus merula", "Turdus philomelos"}
                    Using Steps As New Answers(Sub(f)
                                                   Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(f, "txtArtWissenschaftlich").Value = Name
                                                   Find(Of Control)(f, "txtArtenTyp").GetType.GetProperty("Value").SetValue(Find(Of Control)(f, "txtArtenTyp"), "140")
                                                   f.GetType.GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                                               End Sub)
                        Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Stammdaten_EintragNeu))
                        Assert.StartsWith("frmReferenzAddArt", Assert.Single(Steps.Seen))
                    End Using
                Next
                Assert.Equal(2L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblArten WHERE ID_Gruppe=1 AND Art_Wissenschaftlich LIKE 'Turdus %'")))
                ' ImportData (ribbon) from a species file: the authors go onto the two new taxa (not yet published: negative IDs).
                Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "referenz_" & Guid.NewGuid().ToString("N") & ".ods")
                Dim ArtenDatei As New DataTable("tblArten")
                ArtenDatei.Columns.Add("Art_Wissenschaftlich") : ArtenDatei.Columns.Add("Autor")
                ArtenDatei.Rows.Add("Turdus merula", "Linnaeus, 1758") : ArtenDatei.Rows.Add("Turdus philomelos", "Brehm, 1831")
                Assert.True(New NORNERIO.Standard.Controls.clsODS().DataTableToODS(ArtenDatei, Datei))
                Using Steps As New Answers(Sub(f)
                                               Find(Of NORNERIO.Standard.Controls.DevEx.EingabeFileDialog)(f, "txtImportFile").Value = Datei
                                               f.GetType.GetMethod("txtImportFile_FileDialogFinished", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                                               Dim Fields = Find(Of DevExpress.XtraEditors.CheckedListBoxControl)(f, "lstFields")
                                               For i = 0 To Fields.Items.Count - 1 : Fields.SetItemChecked(i, True) : Next
                                               Find(Of NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)(f, "cboCheckData").Value = "0" ' Nur Datenprüfung: Nein
                                               f.DialogResult = DialogResult.OK
                                           End Sub)
                    Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Referenzpflege_ImportData))
                    Assert.StartsWith("frmAssiImportReferenzDataBase", Steps.Seen.First)
                End Using
                IO.File.Delete(Datei)
                Assert.Equal("Brehm, 1831", Scalar(Cs, "SELECT Autor FROM tblArten WHERE Art_Wissenschaftlich='Turdus philomelos'"))

            Finally
                App.AuthServer_AccessToken = ""
                Saved?.Store()
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Rule: in the add-taxon dialog (EintragNeu in Referenzlistenpflege) a cleared taxon type field is answered with the
    ' "Taxon-Typ" message and adds nothing; OK does not fail on the empty field.
    <Fact>
    Public Sub EintragNeu_EmptyTaxonType_AsksForTypeWithoutError()
        Dim Cs = NewDatabase()
        Using Server As New ReferenzServiceStandIn.ReferenzServer
            Server.Start()
            Server.AddUser("ref-admin", New ReferenzServiceStandIn.ReferenzServer.UserRights With {.IsAdmin = True})
            SetServiceUrl(Server.ServiceUrl)
            Dim Main = Start(Cs)
            Dim App = Main.Application
            Dim Errors As New List(Of Exception)
            Try
                Exec(Cs, "CREATE TABLE MultiBaseCS_Referenz (ID INT); INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel'); INSERT INTO tblArtengruppen (ID_Gruppe, ID_Kategorie, Gruppe, Gruppe_wiss) VALUES (1, 4, 'Drosseln', 'Turdidae'); INSERT INTO tblArtenTyp (ID_ArtenTyp, ID_Sort, Artentyp) VALUES (140, 140, 'Art')")
                App.Optionen.RefListPflege.UseConnectionStringDataBase = True
                App.Optionen.RefListPflege.ConnectionStringReferenz = "Provider=NPGSQL;" & Cs
                App.AuthServer_AccessToken = "ref-admin"
                Main.Show()
                Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.ReferenzPflege)
                System.Windows.Forms.Application.DoEvents()
                Dim Page = Assert.IsType(Of ctlReferenzEditor)(Main.Page)
                Assert.True(Page.IsReferenzDB)
                Dim Tree = Find(Of TreeView)(Find(Of ctlReferenzEditArten)(Page, "ctlReferenzEditArten"), "trvArten")
                Dim Kategorie = Assert.Single(Tree.Nodes.Cast(Of TreeNode))
                Kategorie.Expand()
                Tree.SelectedNode = Assert.Single(Kategorie.Nodes.Cast(Of TreeNode))
                ' The name is given, the taxon type field is emptied, then OK (posted, as the message it opens is modal).
                Using Steps As New Answers(Sub(f)
                                               Find(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(f, "txtArtWissenschaftlich").Value = "Turdus merula"
                                               Find(Of Control)(f, "txtArtenTyp").GetType.GetProperty("Value").SetValue(Find(Of Control)(f, "txtArtenTyp"), "")
                                               f.BeginInvoke(Sub()
                                                                 Try
                                                                     f.GetType.GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                                                                 Catch ex As Exception
                                                                     Errors.Add(ex)
                                                                 Finally
                                                                     f.Close()
                                                                 End Try
                                                             End Sub)
                                           End Sub)
                    Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Stammdaten_EintragNeu)
                    Assert.Empty(Errors)
                    Assert.Equal(2, Steps.Seen.Count)
                    Assert.StartsWith("frmReferenzAddArt", Steps.Seen(0))
                    Assert.StartsWith("MessageBoxForm", Steps.Seen(1)) ' "Bitte geben Sie einen Taxon-Typ für das neue Taxon an."
                End Using
                Assert.Equal(0L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblArten WHERE Art_Wissenschaftlich='Turdus merula'")))
            Finally
                App.AuthServer_AccessToken = ""
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

    ' Job: Hilfe > "Fehlende Art anlegen" sends the report to the reference service, where Referenzlistenpflege
    ' reads it (GetMissingSpeciesData). The dialog's OK runs outside the answering timer's tick (posted), because the
    ' "Artmeldung gesendet" box it opens is modal and Mono does not tick a timer again while its own tick is running.
    <Fact>
    Public Sub Hilfe_FehlendeArtAnlegen_SendsReportToReferenceService()
        Dim Cs = NewDatabase()
        Using Server As New ReferenzServiceStandIn.ReferenzServer
            Server.Start()
            Server.AddUser("ref-admin", New ReferenzServiceStandIn.ReferenzServer.UserRights With {.IsAdmin = True})
            SetServiceUrl(Server.ServiceUrl)
            Dim Main = Start(Cs)
            Dim App = Main.Application
            Try
                Exec(Cs, "INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel')")
                Main.Show()
                Using Steps As New Answers(Sub(f)
                                               Find(Of NORNERIO.Standard.Controls.DevEx.EingabeText)(f, "txtArtWissenschaftlich").Value = "Turdus iliacus"
                                               Find(Of NORNERIO.Standard.Controls.DevEx.EingabeComboListBox)(f, "txtKategorie").Value = "4"
                                               Find(Of NORNERIO.Standard.Controls.DevEx.EingabeText)(f, "txtUserName").Value = "Hans Tester"
                                               f.BeginInvoke(Sub()
                                                                 f.GetType.GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                                                                 f.Close()
                                                             End Sub)
                                           End Sub)
                    Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Hilfe_CreateMissingSpecies)
                    Assert.Equal(2, Steps.Seen.Count) ' the dialog, then "Artmeldung gesendet"
                End Using
                App.AuthServer_AccessToken = "ref-admin"
                Dim Reports = App.NetObjects.Referenz.GetMissingSpeciesData()
                Dim Report = Assert.Single(Reports.Rows.Cast(Of DataRow))
                Assert.Equal("Turdus iliacus", Report("Art_Wissenschaftlich"))
                Assert.Equal(4, CInt(Report("ID_Kategorie")))
                Assert.Equal("Hans Tester", Report("User_Name"))
            Finally
                App.AuthServer_AccessToken = ""
                Main.Close()
                Main.Dispose()
            End Try
        End Using
    End Sub

End Class
