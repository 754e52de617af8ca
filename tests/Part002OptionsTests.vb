Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the options dialogs of the part (plain NORNERIO.MultiBaseCS.BaseClasses.frmOptions and DevEx.frmOptions).</summary>
Public Class Part002OptionsTests

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Shared Function OpenDevEx(App As clsApplication, Section As clsOptionen.eOptionSection) As DevEx.frmOptions
        Dim f As New DevEx.frmOptions
        f.Show()
        f.Application = App
        f.Section = Section
        Application.DoEvents()
        Return f
    End Function

    ' Job: an option changed in frmOptions is saved with OK and read back by the next session.
    <Fact>
    Public Sub ChangedOption_IsSavedAndReadBack()
        Dim Expected As Boolean
        Using f As New frmOptions
            f.Application = New clsApplication
            f.Show()
            f.Section = clsOptionen.eOptionSection.AllgemeineEinstellungen
            Application.DoEvents()
            Dim Check = CType(f.Controls.Find("chkIsShowTaxaSynonyme", True).Single(), CheckBox)
            Expected = Not Check.Checked
            Check.Checked = Expected
            CType(f.Controls.Find("cmdOK", True).Single(), Button).PerformClick()
        End Using
        Assert.Equal(Expected, New clsOptions(New clsApplication).IsShowTaxaSynonyme)
    End Sub

    ' Job: an option changed in the DevEx frmOptions (accessibility page) is saved with OK, read back and handed to the tables.
    <Fact>
    Public Sub DevEx_ChangedOption_IsSavedAndReadBack()
        Dim Expected As Boolean
        Using f = OpenDevEx(New clsApplication, clsOptionen.eOptionSection.Barrierefreiheit)
            Dim Check = AllControls(f).OfType(Of DevEx.ctlBarrierefreiheit).Single().Controls.Find("chkTabulatorAlleSpalten", True).Single()
            Expected = Not CType(Check, DevExpress.XtraEditors.CheckEdit).Checked
            CType(Check, DevExpress.XtraEditors.CheckEdit).Checked = Expected
            CType(f.Controls.Find("cmdOK", True).Single(), Button).PerformClick()
        End Using
        Assert.Equal(Expected, New clsOptions(New clsApplication).IsTabulatorAlleSpalten)
        Assert.Equal(Not Expected, NORNERIO.Standard.Controls.DevEx.GridEx.TabUeberspringtSpalten)
    End Sub

    ' Job: the DevEx licence page refreshes the licence through the licence server (local stand-in), which refuses.
    <Fact>
    Public Sub DevEx_LicencePage_RefreshIsRefusedByTheServer()
        Dim Name = "mbcs_lic002dx_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Dim App As New clsApplication
        App.Version.AppType = clsEnums.eAppType.Server
        Dim Lic = App.License_DataBase
        Assert.True(Lic.SetConnectionFromConnectionString("Provider=NPGSQL;" & Cs, False))
        Assert.True(Lic.CreateBataBaseStructure())
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblLicense (GUID_License, AppTitle, AppEdition) VALUES (@g, @t, @e)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid())
                cmd.Parameters.AddWithValue("t", App.Version.AppTitle)
                cmd.Parameters.AddWithValue("e", CInt(clsEnums.eAppType.Server))
                cmd.ExecuteNonQuery()
            End Using
        End Using

        Using srv As New LicenseServiceStandIn.LicenseServer(8089)
            srv.Start()
            Using f = OpenDevEx(App, clsOptionen.eOptionSection.Lizenzinformationen)
                Dim Page = AllControls(f).OfType(Of DevEx.ctlLicense).Single()
                Assert.Null(Record.Exception(Sub() Page.RefreshData(True)))
                Assert.Contains("ImportLicenseData", srv.Requests)
            End Using
        End Using
        Assert.False(Lic.CheckLicenseData())
    End Sub

End Class
