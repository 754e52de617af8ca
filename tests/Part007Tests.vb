' Tests of the options dialog: a helper opens it at a given section, and the tests change a
' setting and save it, or press the licence page's refresh against a local licence server.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 007: the options dialog (NORNERIO.MultiBaseCS.Options.frmOptions) on the option pages and settings of 002.</summary>
Public Class Part007Tests

    ''' <summary>
    ''' Sets the application object before Show and the section after it; DoEvents then lets the
    ''' section switch finish before the caller looks for controls.
    ''' </summary>
    Private Shared Function OpenAt(App As clsApplication, Section As clsOptionen.eOptionSection) As NORNERIO.MultiBaseCS.Options.frmOptions
        Dim f As New NORNERIO.MultiBaseCS.Options.frmOptions
        f.oApplication = App
        f.Show()
        f.Section = Section
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Flattens the control tree recursively: each control is followed by all of its own
    ''' descendants.
    ''' </summary>
    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ' Job: an option changed in frmOptions is saved with OK and read back by the next session.
    <Fact>
    Public Sub ChangedOption_IsSavedAndReadBack()
        Dim Expected As Boolean
        Using f = OpenAt(New clsApplication, clsOptionen.eOptionSection.AllgemeineEinstellungen)
            Dim Check = CType(f.Controls.Find("chkCheckUpdate", True).Single(), CheckBox)
            ' Inverting the current value makes sure OK saves a change whatever state was stored
            ' before.
            Expected = Not Check.Checked
            Check.Checked = Expected
            CType(f.Controls.Find("cmdOK", True).Single(), Button).PerformClick()
        End Using
        ' A new options object on a new application object has to read the value back from
        ' storage.
        Assert.Equal(Expected, New clsOptions(New clsApplication).IsCheckUpdate)
    End Sub

    ' Job: the licence page shows the licence; its refresh asks the licence server (local stand-in), which refuses.
    <Fact>
    Public Sub LicencePage_RefreshIsRefusedByTheServer()
        Dim Name = "mbcs_lic007_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' A plain new database without the project template; the licence tables are created
            ' below.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Dim App As New clsApplication
        ' The app type is set before the licence database is taken from the application.
        App.Version.AppType = clsEnums.eAppType.Server
        Dim Lic = App.License_DataBase
        Assert.True(Lic.SetConnectionFromConnectionString("Provider=NPGSQL;" & Cs, False))
        Assert.True(Lic.CreateBataBaseStructure())
        ' A licence GUID known from an earlier activation; the server holds no licence for it.
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblLicense (GUID_License, AppTitle, AppEdition) VALUES (@g, @t, @e)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid())
                cmd.Parameters.AddWithValue("t", App.Version.AppTitle)
                cmd.Parameters.AddWithValue("e", CInt(clsEnums.eAppType.Server))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' A non-empty GUID shows the inserted licence row is read back.
        Assert.NotEqual("", Lic.GUID_License)

        ' A local server on port 8089 that records the names of the requests it gets.
        Using srv As New LicenseServiceStandIn.LicenseServer(8089)
            srv.Start()
            Using f = OpenAt(App, clsOptionen.eOptionSection.Lizenzinformationen)
                Dim Page = AllControls(f).OfType(Of ctlLicense).Single()
                Dim Grid = CType(Page.Controls.Find("DataGridView", True).Single(), DataGridView)
                Assert.Contains(Grid.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Wert").Value) = "MultiBaseCS Server")
                Dim Header = CType(Page.Controls.Find("Header1", True).Single(), ComponentFactory.Krypton.Toolkit.KryptonHeader)
                ' The refresh button is the header's first ButtonSpec; clicking it must throw
                ' nothing, even though the server refuses.
                Assert.Null(Record.Exception(Sub() CType(Header.ButtonSpecs(0), ComponentFactory.Krypton.Toolkit.ButtonSpecAny).PerformClick()))
                ' Shows the refresh did reach the server with an ImportLicenseData request.
                Assert.Contains("ImportLicenseData", srv.Requests)
            End Using
        End Using
        ' After the refusal the licence data check fails.
        Assert.False(Lic.CheckLicenseData())
    End Sub

End Class
