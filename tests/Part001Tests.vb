Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>Part 001: the wizards (Assistenten), driven through their wizard buttons; modal message boxes are closed and noted.</summary>
<Collection("Part001")>
Public Class Part001Tests

    ''' <summary>Closes every modal window that opens while it runs and notes its title.</summary>
    Private Class CloseDialogs
        Implements IDisposable
        Private ReadOnly _Timer As New Timer With {.Interval = 200}
        Public ReadOnly Seen As New List(Of String)
        Public Sub New()
            AddHandler _Timer.Tick, Sub()
                                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                            Seen.Add(f.Text)
                                            f.Close()
                                        Next
                                    End Sub
            _Timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>A new MultiBaseCS database on the test server, its schema created through the session's UpdateDataBase.</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_assi_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ' Job: product activation. Without a licence (no licence is ever handed out here) the wizard does not move on to the finish page.
    <Fact>
    Public Sub LicenseWizard_StaysOnAccountPage_WithoutALicence()
        Dim App As New clsApplication
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiLicense(App), dlg As New CloseDialogs
            frm.Show()
            Application.DoEvents()
            CType(frm.Controls.Find("txtUserName", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "tester"
            CType(frm.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "secret"
            Dim wiz = CType(frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
            wiz.Weiter()
            Assert.Equal("Page_UserAccount_Benutzerdaten", wiz.SelectedPage.Name)
            Assert.NotEmpty(dlg.Seen)
            frm.Close()
        End Using
    End Sub

    ' Job: portal login (naturgucker.de). A remembered password is kept encrypted in the registry and shown in plain text when the wizard opens.
    <Fact>
    Public Sub NaturguckerWizard_ShowsRememberedPassword_Decrypted()
        Dim App As New clsApplication
        Dim Reg = App.NetObjects.Registry
        Reg.Save34uFormSetting(App.Version.AppTitle, "Assistents.frmAssiExportNaturgucker", "Password", NORNERIO.Standard.Components.clsGlobalFunctions.Encrypt("geheim"))
        Try
            Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportNaturgucker(App)
                frm.Show()
                Application.DoEvents()
                Assert.Equal("geheim", CType(frm.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.EingabePassword).Value)
                frm.Close()
            End Using
        Finally
            Reg.Delete34uFormSetting(App.Version.AppTitle, "Assistents.frmAssiExportNaturgucker", "Password")
        End Try
    End Sub

    ' Job: delete selected observations. The wizard hands the choice "selected observations" to the list that moves them to the basket.
    <Fact>
    Public Sub DeleteWizard_Finish_ReturnsSelectedObservations()
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiDeleteBeobachtungen(New clsApplication)
            frm.Show()
            Application.DoEvents()
            Assert.True(CType(frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx).PerformFinishClick())
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(clsEnums.eDataSourceMode.SelectedEntrys, frm.DataSourceModus)
        End Using
    End Sub

    ' Job: a wizard refuses a missing file name. Finish with a blank export file shows a message and the wizard stays open.
    <Fact>
    Public Sub ExportFilesWizard_RefusesMissingFileName()
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportMBFiles(New clsApplication), dlg As New CloseDialogs
            frm.Show()
            Application.DoEvents()
            CType(frm.Controls.Find("txtFileName", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = "  "
            Assert.False(CType(frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx).PerformFinishClick())
            Assert.NotEmpty(dlg.Seen)
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.True(frm.Visible)
            frm.Close()
        End Using
    End Sub

    ' Job: an analysis wizard producing its result. The wolf analysis offers the wolf years (May to April) its observations span; the chosen year is its result.
    <Fact>
    Public Sub WolfAnalysisWizard_OffersWolfYearsOfTheData_AndReturnsTheChosenOne()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            For Each d In {New DateTime(2021, 3, 1), New DateTime(2022, 6, 1)}
                Using cmd As New Npgsql.NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_AddIn, Datum) VALUES (@g, 8, @d)", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("d", d) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiAnalysisWolf(App), dlg As New CloseDialogs
            frm.Show()
            Application.DoEvents()
            Dim cbo = CType(frm.Controls.Find("cboWolfsjahr", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe)
            Assert.Equal({"- keine Auswahl -", "Wolfsjahr 2020/2021", "Wolfsjahr 2021/2022", "Wolfsjahr 2022/2023"}, cbo.Items.Select(Function(i) i.DisplayText).ToArray())
            cbo.Value = 2020
            CType(frm.Controls.Find("optZeitraumWolfsjahr", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
            Dim wiz = CType(frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
            Assert.True(wiz.PerformFinishClick())
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.True(frm.Filter_Wolfsjahr)
            Assert.Equal(2020, frm.Wolfsjahr)
        End Using
    End Sub

    ' The wolf analysis does not leave the period page with "wolf year" chosen but no year picked.
    <Fact>
    Public Sub WolfAnalysisWizard_RefusesWolfYearOptionWithoutAYear()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_AddIn, Datum) VALUES (@g, 8, @d)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("d", New DateTime(2021, 6, 1)) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Using frm As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiAnalysisWolf(App), dlg As New CloseDialogs
            frm.Show()
            Application.DoEvents()
            Dim wiz = CType(frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
            wiz.Weiter()
            Assert.Equal("Page_Zeitraum", wiz.SelectedPage.Name)
            CType(frm.Controls.Find("optZeitraumWolfsjahr", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
            CType(frm.Controls.Find("cboWolfsjahr", True)(0), NORNERIO.Standard.Controls.DevEx.Eingabe).Value = 0
            wiz.Weiter()
            Assert.Equal("Page_Zeitraum", wiz.SelectedPage.Name)
            Assert.NotEmpty(dlg.Seen)
        End Using
    End Sub

End Class
