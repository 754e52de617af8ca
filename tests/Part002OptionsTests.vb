Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the options dialogs of the part (plain NORNERIO.MultiBaseCS.BaseClasses.frmOptions and DevEx.frmOptions).</summary>
Public Class Part002OptionsTests

    ''' <summary>
    ''' Walks the control tree depth-first: each child comes before its own descendants, so controls
    ''' nested in pages and panels are found at any depth.
    ''' </summary>
    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>
    ''' The form is shown before Application and Section are set. DoEvents then processes queued
    ''' window messages before the caller searches the form's controls.
    ''' </summary>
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
        ' The expected value is the opposite of the current one, so every run really changes the
        ' setting whatever state earlier runs left.
        Dim Expected As Boolean
        Using f As New frmOptions
            f.Application = New clsApplication
            f.Show()
            f.Section = clsOptionen.eOptionSection.AllgemeineEinstellungen
            Application.DoEvents()
            ' Find with True searches nested containers too, and Single fails if the name is
            ' missing or appears twice.
            Dim Check = CType(f.Controls.Find("chkIsShowTaxaSynonyme", True).Single(), CheckBox)
            Expected = Not Check.Checked
            Check.Checked = Expected
            CType(f.Controls.Find("cmdOK", True).Single(), Button).PerformClick()
        End Using
        ' Both clsApplication and clsOptions are new instances, so only a value that was actually
        ' stored can make this pass.
        Assert.Equal(Expected, New clsOptions(New clsApplication).IsShowTaxaSynonyme)
    End Sub

    ' Job: an option changed in the DevEx frmOptions (accessibility page) is saved with OK, read back and handed to the tables.
    <Fact>
    Public Sub DevEx_ChangedOption_IsSavedAndReadBack()
        Dim Expected As Boolean
        Using f = OpenDevEx(New clsApplication, clsOptionen.eOptionSection.Barrierefreiheit)
            ' The checkbox is searched inside the accessibility page found through AllControls. It
            ' is a CheckEdit rather than a WinForms CheckBox, hence the casts.
            Dim Check = AllControls(f).OfType(Of DevEx.ctlBarrierefreiheit).Single().Controls.Find("chkTabulatorAlleSpalten", True).Single()
            Expected = Not CType(Check, DevExpress.XtraEditors.CheckEdit).Checked
            CType(Check, DevExpress.XtraEditors.CheckEdit).Checked = Expected
            CType(f.Controls.Find("cmdOK", True).Single(), Button).PerformClick()
        End Using
        Assert.Equal(Expected, New clsOptions(New clsApplication).IsTabulatorAlleSpalten)
        ' The grid flag is the inverse of the option: tabbing through all columns on means column
        ' skipping off.
        Assert.Equal(Not Expected, NORNERIO.Standard.Controls.DevEx.GridEx.TabUeberspringtSpalten)
    End Sub

    ' Job: the BatBase record-card settings are stored and read back by the next session, the recovery's sex flag too.
    <Fact>
    Public Sub BatBaseSettings_AreStoredAndReadBack()
        ' The existing values under this current-user key are copied into Saved first, so Finally
        ' can restore them.
        Dim Path = "Software\melrevik GmbH\MultiBaseCS\Settings\BatBaseSettings"
        Dim Saved As New Dictionary(Of String, Object)
        Using Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Path)
            For Each Name In Key.GetValueNames : Saved(Name) = Key.GetValue(Name) : Next
        End Using
        Try
            Dim Settings As New clsBatBaseSettings(New clsApplication)
            Dim Expected = Not Settings.IsWiederfundRememGeschlecht
            Settings.IsWiederfundRememGeschlecht = Expected
            Settings.Store()
            Assert.Equal(Expected, New clsBatBaseSettings(New clsApplication).IsWiederfundRememGeschlecht)
            ' so too by the settings class of the options part
            Dim Options As New NORNERIO.MultiBaseCS.Options.clsBatBaseSettings(New clsApplication) With {.IsWiederfundRememGeschlecht = True}
            ' This second settings class is set to True explicitly and must read True through a
            ' new instance from a new session.
            Options.Store()
            Assert.True(New NORNERIO.MultiBaseCS.Options.clsBatBaseSettings(New clsApplication).IsWiederfundRememGeschlecht)
        Finally
            ' DeleteSubKeyTree with False does not throw if the key is gone. Recreating the key
            ' and writing back only the saved values removes anything the test added.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Path, False)
            Using Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Path)
                For Each Value In Saved : Key.SetValue(Value.Key, Value.Value) : Next
            End Using
        End Try
    End Sub

    ' Job: the application configuration saved to a file (SaveApplicationConfig) holds each option as it is set, the
    ' subgenus search field too.
    <Fact>
    Public Sub ApplicationConfig_SavedToFile_HoldsSubgenusSearchOption()
        Dim App = Part002DataTests.NewSession()
        ' The path depends on App.Version.AppTitle. Saved is Nothing when the value did not exist,
        ' and the Finally block handles that case.
        Dim Path = "Software\melrevik GmbH\" & App.Version.AppTitle & "\Settings\SearchFieldsArten"
        Dim File = IO.Path.GetTempFileName
        Dim Saved As Object
        Using Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Path)
            Saved = Key.GetValue("UseArtSubgenus")
            Key.SetValue("UseArtSubgenus", "0")
        End Using
        Try
            Assert.True(App.SaveApplicationConfig(File))
            ' The item is located by its Caption text. Single fails on zero or several matches,
            ' and ConfigValue must then read "0".
            Dim Item = XDocument.Load(File).Descendants("ApplicationConfigItem").Single(Function(x) x.Element("Caption").Value = "Artbezeichnung Wissenschaftlich (mit Untergattung)")
            Assert.Equal("0", Item.Element("ConfigValue").Value)
        Finally
            Using Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Path)
                ' A value that was absent before is deleted rather than set, because SetValue
                ' cannot store Nothing.
                If Saved Is Nothing Then Key.DeleteValue("UseArtSubgenus", False) Else Key.SetValue("UseArtSubgenus", Saved)
            End Using
            IO.File.Delete(File)
        End Try
    End Sub

    ' Job: the DevEx licence page refreshes the licence through the licence server (local stand-in), which refuses.
    <Fact>
    Public Sub DevEx_LicencePage_RefreshIsRefusedByTheServer()
        ' A plain new database without the project template. Its licence tables come only from
        ' CreateBataBaseStructure below.
        Dim Name = "mbcs_lic002dx_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Dim App As New clsApplication
        ' AppType is set to Server before License_DataBase is used. The inserted row's AppEdition
        ' is CInt of the same enum value, and its AppTitle matches the session's.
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
        ' Checked after the form and server are disposed: the licence data in the database must
        ' still be reported invalid.
        Assert.False(Lic.CheckLicenseData())
    End Sub

End Class
