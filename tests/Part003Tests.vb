Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the main program's start (clsStart) and its main window.</summary>
Public Class Part003Tests

    ''' <summary>An empty PostgreSQL database with the MultiBaseCS marker table, as the database creation leaves it.</summary>
    Private Shared Function NewDatabase() As String
        Dim Name = "mbcs_start_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Return Cs
    End Function

    ''' <summary>
    ''' Starts the program as an administrator sets it up: the standard database in the program folder's
    ''' MultiBaseCS_Admin.ini, splash and connection dialog switched off by the AdminConfig flags (HKLM Software\MultiBaseCS).
    ''' </summary>
    Private Shared Function Start(Cs As String) As frmMain
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_start_" & Guid.NewGuid.ToString("N").Substring(0, 8))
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

    ' Job: the program starts, connects to an empty PostgreSQL database, creates its tables and shows its main
    ' window; without a licence it says so and goes on without a licence session.
    <Fact>
    Public Sub Start_EmptyDatabase_CreatesSchemaAndShowsMainWindow()
        Dim Main = Start(NewDatabase())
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
End Class
