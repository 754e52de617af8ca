Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009: the Importe and Korrekturliste module pages of the main window.</summary>
Public Class Part009ImportsTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (see Part003EingabeTests).</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        Dim Name = "mbcs_p009i_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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

    Private Shared Function Open(Main As frmMain, Item As clsEnums.eMenuConstants) As Control
        Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)).
             First(Function(m) m.Name = Item.ToString).PerformClick()
        Return Main.Page
    End Function

    ' Job: the Importe and Korrekturliste modules open from the main window's module selection and list the
    ' import log row and the correction element stored in the database; "Beobachtungen anzeigen" on the import
    ' lists that import's observations in the Liste page.
    <Fact>
    Public Sub ImporteAndKorrekturModules_ListStoredRows()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblImporte (GUID_Import, DateImport, FileName, ID_Importtyp) VALUES (@i, @d, 'arten.xlsx', 6);" &
                                           "INSERT INTO tblDaten (GUID_Daten, ID_Art, GUID_Import) VALUES (@d1, 1, @i), (@d2, 1, NULL);" &
                                           "INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, ID_Status, KorrekturInfo, Date_Create) VALUES (@k, 0, 'Datum fehlt', @d)", c)
                cmd.Parameters.AddWithValue("i", Guid.NewGuid) : cmd.Parameters.AddWithValue("k", Guid.NewGuid) : cmd.Parameters.AddWithValue("d", Date.Now)
                cmd.Parameters.AddWithValue("d1", Guid.NewGuid) : cmd.Parameters.AddWithValue("d2", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Main.Show()
            Dim Importe = Assert.IsType(Of DevEx.Importe_List)(Open(Main, clsEnums.eMenuConstants.cMenu_Modulauswahl_Importe))
            Assert.True(Importe.Visible)
            Assert.Equal(ShortcutBar.eModule.Importe, Main.Navigator.SelectedPage)
            Assert.Equal(1, Importe.NumRows)
            Assert.True(CType(Importe.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.DevEx.GridEx).SelectRow(0))
            GetType(DevEx.Importe_List).GetMethod("Menu_Clicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(Importe, {New DevExpress.Utils.Menu.DXMenuItem("Beobachtungen anzeigen") With {.Tag = 10002}, EventArgs.Empty})
            Assert.Equal(1, Assert.IsType(Of ctlListe)(Main.Page).NumRows)

            Dim Korrektur = Assert.IsType(Of DevEx.KorrekturElemente_List)(Open(Main, clsEnums.eMenuConstants.cMenu_Modulauswahl_KorrekturElemente))
            Assert.True(Korrektur.Visible)
            Assert.Equal(1, Korrektur.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
