' Checks the BatBase page of the main window on a fresh PostgreSQL database: opening it loads a
' stored ringing with its recovery, and the navigator's Aktionen Beringung button opens the page's
' ringing menu. Start copies the project template into a new database, writes a temporary admin
' ini with its connection string, sets two registry switches for the session start and restores
' them, then returns the window from clsStart.StartSession. The tests insert their own rows
' through separate Npgsql connections on the connection string Start hands back through Cs.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the BatBase module page (ctlBatBase) in the main window.</summary>
Public Class Part003BatBasePageTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (as Part003NavigationTests).</summary>
    Private Shared Function Start(Optional ByRef Cs As String = Nothing) As frmMain
        ' A random eight-hex-digit suffix gives each call its own database.
        Dim Name = "mbcs_p003bat_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Same server and credentials as TestDb; only the database name is changed.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The MultiBaseCS table is created if the template lacks it.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        ' The admin ini in the temporary AppPath folder carries the connection string behind the
        ' NPGSQL provider prefix.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            ' Previous values are kept, Nothing where a value was absent, so Finally can restore
            ' or delete each one.
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                ' Finally runs after StartSession has returned: the switches are reset and the ini
                ' folder deleted before the caller gets the window.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A value that was absent before is deleted again; False means no error if it
                    ' is already gone.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: the BatBase module selection shows the BatBase page; on opening it loads the bat ringing stored
    ' before and lists its recovery.
    <Fact>
    Public Sub BatBase_Open_ShowsStoredRingingAndRecovery()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 0, 1);" &
                                               "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@o, 1, 'Stollen', 0, 0, 0, 1, 8.5, 52.1)", c)
                    ' The Guid values are sent as the parameters @b and @o.
                    cmd.Parameters.AddWithValue("b", Ringer) : cmd.Parameters.AddWithValue("o", Ort)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' Ringing and recovery share the ring H12345; the ringing is the earlier record by
            ' date.
            Dim B As New clsBatBaseBeobachtung(Main.Application, "", "H12345") With {.ID_FundTyp = clsEnums.eFundTyp.Beringung,
                .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
            Assert.True(B.Store())
            Dim W As New clsBatBaseBeobachtung(Main.Application, "", "H12345") With {.ID_FundTyp = clsEnums.eFundTyp.Wiederfund,
                .ID_Art = 1, .Datum = #6/1/2025#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
            Assert.True(W.Store())

            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BatBase)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.BatBase.ctlBatBase)(Main.Page)
            Assert.True(Page.HasBeringung)
            ' Both sides are parsed so braces or letter case in the stored strings do not affect
            ' the comparison.
            Assert.Equal(Guid.Parse(B.GUID_Daten), Guid.Parse(Page.Beringung_GUID_Daten))
            ' The ringing record fills the page's ring field; the grid below lists the recovery.
            Assert.Contains("12345", CStr(CType(Page.Controls.Find("txtRingnummer", True)(0), NORNERIO.Standard.Controls.Eingabe).Value))
            Assert.Equal(1, Page.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the navigator's "Aktionen Beringung" button of BatBase opens the page's ringing menu (its tag was a member
    ' that the navigator's drop-down handler does not know).
    <Fact>
    Public Sub AktionenBeringung_OpensTheMenuOfThePage()
        Dim Main = Start()
        Try
            Main.Show()
            Main.ShowModule(NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule.BatBase)
            ' The button's name is the prefix plus the integer value of the menu constant; exactly
            ' one match is required.
            Dim Found = Main.Navigator.Controls.Find("cmd_Page_BatBase_" & CInt(clsEnums.eMenuConstants.cMenu_BatBase_AktionenBeringung), True)
            Assert.Equal(1, Found.Length)
            CType(Found(0), ComponentFactory.Krypton.Toolkit.KryptonDropButton).PerformDropDown()
            ' The menu is read through a non-public property of ctlBatBase on the current page;
            ' the drop-down must have made it visible.
            Dim Menu = CType(GetType(BatBase.ctlBatBase).GetProperty("_ContextMenu_Beringung", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main.Page), ContextMenuStrip)
            Assert.True(Menu.Visible)
            ' Closed so no menu stays open when the window is disposed.
            Menu.Close()
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
