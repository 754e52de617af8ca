' These tests drive the main window's Monitoring Wolf page end to end against a throwaway
' PostgreSQL database. Start clones a template database, writes an ini file that points at it,
' sets registry flags to skip the splash screen and the connection dialog, and starts a session.
' Each test then shows the window, selects the module, and finds controls by type with FindControl
' or by name. Rows are seeded or checked through separate Npgsql connections on the returned
' connection string. The window is always closed and disposed in Finally.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003/009: the Monitoring Wolf page (003 ctlMonitoring hosting 009 Monitoring) in the main window.</summary>
Public Class Part003MonitoringPageTests

    ''' <summary>Starts the program on a new PostgreSQL database as Part003ZusatzmoduleTests does.</summary>
    Private Shared Function Start(ByRef Cs As String, ByRef App As clsApplication) As frmMain
        ' The "N" format gives 32 hex digits with no hyphens, so the name is lowercase, valid
        ' unquoted, and new on each call.
        Dim Name = "mbcs_p003mo_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' CREATE DATABASE accepts no parameters, so the name is concatenated. It runs on the
            ' base connection because the new database does not exist yet.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The connection string keeps the base settings and only swaps the database name.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS keeps this harmless when the template already has the table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The ini holds a [Default] section whose "Verbindung Datenbank" value is
        ' "Provider=NPGSQL;" followed by the new connection string.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        ' This needs write access to HKEY_LOCAL_MACHINE.
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' Saved holds each flag's previous value, or Nothing where the value was absent, so
            ' Finally can restore the registry exactly.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                App = New clsApplication
                App.Version.AppPath = Folder
                ' Finally runs after StartSession returns, so the temp folder and its ini exist
                ' only while StartSession runs.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' Passing False to DeleteValue means a missing value raises no error.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' The search is depth-first in Controls order and checks a control before its children. It
    ''' returns the first match, or Nothing when there is none.
    ''' </summary>
    Private Shared Function FindControl(Of T As Control)(Owner As Control) As T
        For Each c As Control In Owner.Controls
            If TypeOf c Is T Then Return CType(c, T)
            Dim Inner = FindControl(Of T)(c)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    ' Job: the Monitoring Wolf page, chosen in the main window, opens a wolf count record and lists its
    ' monitoring parameters with the stored values.
    <Fact>
    Public Sub MonitoringWolf_OpensWolfRecordWithItsValues()
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Try
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Both parameters belong to monitoring type 23, and their sort values 1 and 2 fix
                ' the expected row order of Adult, then Juvenil.
                Using cmd As New NpgsqlCommand("INSERT INTO tblMonitoringParameter (ID_Parameter, ID_Datentyp, Parameter, ID_MonitoringTyp, ID_Sort) VALUES (222, 4, 'Adult', 23, 1), (224, 4, 'Juvenil', 23, 2)", c)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' The observation is stored first so that its GUID_Daten exists for the monitoring
            ' value row to reference.
            Dim B As New clsBeobachtung(App) With {.ID_Art = 146, .ID_AddIn = clsEnums.eAddInType.Wolf_Anzahl, .Datum = New DateTime(2024, 5, 1)}
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Only parameter 224 gets a value (3 in Wert_Long), which is why the expected rows
                ' are "Adult=" and "Juvenil=3".
                Using cmd As New NpgsqlCommand("INSERT INTO tblMonitoringDaten (GUID_MonitoringDaten, GUID_Daten, ID_Parameter, ID_Monitoringtyp, Wert_Long) VALUES (@m, @g, 224, 23, 3)", c)
                    cmd.Parameters.AddWithValue("m", Guid.NewGuid) : cmd.Parameters.AddWithValue("g", Guid.Parse(B.GUID_Daten))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.MonitoringWolf)
            Dim Page = FindControl(Of ctlMonitoring)(Main)
            Assert.True(Page.Visible)
            Assert.True(Page.LoadData(B.GUID_Daten))
            Assert.Equal(B.GUID_Daten, Page.GUID_Daten)
            Dim Grid = CType(Page.Controls.Find("DataGridMonitoring", True)(0), DataGridView)
            ' Each grid row becomes "Parameter=Eingabe_1", so the order and values can be compared
            ' in one assertion.
            Dim Values = Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Parameter").Value) & "=" & CStr(r.Cells("Eingabe_1").Value)).ToArray
            Assert.Equal({"Adult=", "Juvenil=3"}, Values)
            ' The stored date of 1 May 2024 must appear in day.month.year form.
            Assert.Equal("01.05.2024", CType(FindControl(Of Monitoring_Wolf_Allgemein)(Page).Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the navigator's "Neue Beobachtung" button of Monitoring Wolf opens the page's new-observation menu.
    <Fact>
    Public Sub NeueBeobachtung_OpensTheMenuOfThePage()
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Try
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.MonitoringWolf)
            ' Searching all descendants must yield exactly one button with this name.
            Dim Found = Main.Navigator.Controls.Find("cmd_Page_MonitoringWolf_9001", True)
            Assert.Equal(1, Found.Length)
            Dim Button = CType(Found(0), ComponentFactory.Krypton.Toolkit.KryptonDropButton)
            Button.PerformDropDown()
            Dim Page = FindControl(Of Monitoring)(Main)
            ' The menu is a non-public instance property, so it is read through reflection.
            Dim Menu = CType(GetType(Monitoring).GetProperty("_ContextMenu_AddBeobachtung", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Page), ContextMenuStrip)
            Assert.True(Menu.Visible)
            Menu.Close()
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a new wolf howl observation started on the Monitoring Wolf page is saved with its type and date.
    <Fact>
    Public Sub MonitoringWolf_SavesNewHowlObservation()
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The German culture makes "03.06.2024" parse as 3 June; the original culture is restored
        ' in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.MonitoringWolf)
            Dim Page = FindControl(Of ctlMonitoring)(Main)
            Page.AddBeobachtung(clsEnums.eAddInType.Wolf_Heulen)
            Assert.True(Page.Beobachtung_IsNew)
            CType(FindControl(Of Monitoring_Wolf_Allgemein)(Page).Controls.Find("txtDatum", True)(0), NORNERIO.Standard.Controls.Eingabe).Value = "03.06.2024"
            Dim Msg As String = ""
            ' Store's message is passed as the assertion text, so a failed save shows why.
            Assert.True(Page.Store(True, Msg), Msg)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("SELECT ID_AddIn, Datum FROM tblDaten WHERE GUID_Daten=@g", c)
                    cmd.Parameters.AddWithValue("g", Guid.Parse(Page.GUID_Daten))
                    Using r = cmd.ExecuteReader()
                        Assert.True(r.Read())
                        Assert.Equal(CInt(clsEnums.eAddInType.Wolf_Heulen), CInt(r(0)))
                        ' Only the date part is compared, so any time component stored in Datum is
                        ' ignored.
                        Assert.Equal(New Date(2024, 6, 3), CDate(r(1)).Date)
                    End Using
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
