' Opens the Importe and Korrekturliste pages of the main window over rows written straight into a
' fresh PostgreSQL database, and checks what they list and how their grids scroll. Start clones
' the project template, writes an admin INI with the connection string, and sets two registry
' flags only while clsStart.StartSession runs. It returns the main window and, by reference, the
' connection string the tests insert with. Open clicks the menu entry named after an enum member
' and returns the page frmMain.Page then holds.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 009: the Importe and Korrekturliste module pages of the main window.</summary>
Public Class Part009ImportsTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (see Part003EingabeTests).</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        ' The name goes unquoted into CREATE DATABASE, so it stays a plain identifier: a fixed
        ' prefix and the first eight hex digits of a new GUID, such as mbcs_p009i_3f2a9c01.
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
                ' Returning inside the Try means the flags are restored and the INI folder deleted
                ' only after StartSession has finished, before the caller gets the form.
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    ' A flag that was absent before reads as Nothing and is deleted again;
                    ' DeleteValue with False does not throw if it is already gone.
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Only the second menu level is searched, and only its ToolStripMenuItem entries, so
    ''' separators are skipped; First throws when no entry carries the enum member's name.
    ''' </summary>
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
            ' Only the first observation points to the import by GUID_Import; the second has NULL,
            ' so the import's observation list must hold one row, not two.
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
            ' Menu_Clicked is non-public and is invoked by reflection with a DXMenuItem built
            ' here, after the import row is selected in the grid.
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

    ''' <summary>
    ''' Depth-first search that returns the first grid found, the control itself before its
    ''' children, or Nothing when there is none.
    ''' </summary>
    Private Shared Function GridOf(c As Control) As DevExpress.XtraGrid.GridControl
        If TypeOf c Is DevExpress.XtraGrid.GridControl Then Return CType(c, DevExpress.XtraGrid.GridControl)
        Return c.Controls.Cast(Of Control).Select(Function(x) GridOf(x)).FirstOrDefault(Function(x) x IsNot Nothing)
    End Function

    ' Job: Korrekturliste and Importe in a window about 800 px wide: a click on the grid's right scroll arrow shows the next
    ' column first with the thumb at it, the left arrow goes back, and a drag of the thumb to the end shows the last column
    ' whole (at this width the thumb's end gives the bars one less than their end value).
    <Fact>
    Public Sub ImporteAndKorrektur_ScrollBar_ReachesEveryColumn()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblImporte (GUID_Import, DateImport, FileName, ID_Importtyp) SELECT gen_random_uuid(), @d, 'arten_' || g || '.xlsx', 6 FROM generate_series(1, 3) g;" &
                                           "INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, ID_Status, KorrekturInfo, Bemerkung, Date_Create) SELECT gen_random_uuid(), 0, 'Datum fehlt, bitte beim Beobachter nachfragen ' || g, 'Anzahl ebenfalls prüfen, Foto fehlt noch', @d FROM generate_series(1, 3) g", c)
                cmd.Parameters.AddWithValue("d", Date.Now)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Runs xdotool, which sends mouse input through the window system, and keeps pumping
        ' messages while it runs, so a press, move and release spread over its sleeps are handled
        ' as they arrive; ten more 20 ms pumps let trailing scroll and paint messages through.
        Dim Xdo = Sub(Args As String)
                      Using x = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False})
                          While Not x.HasExited
                              Application.DoEvents()
                              Threading.Thread.Sleep(20)
                          End While
                      End Using
                      For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                  End Sub
        Try
            Main.Show()
            ' The window is set to Normal first because a Size set while it is maximized does not
            ' take effect until it is restored.
            Main.WindowState = FormWindowState.Normal
            Main.Size = New Drawing.Size(808, 750)
            For Each Item In {clsEnums.eMenuConstants.cMenu_Modulauswahl_KorrekturElemente, clsEnums.eMenuConstants.cMenu_Modulauswahl_Importe}
                Dim Grid = GridOf(Open(Main, Item))
                Application.DoEvents()
                Dim Bar = Grid.Controls.OfType(Of HScrollBar).Single
                Dim Shown = Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
                Dim Left = If(Grid.RowHeadersVisible, Grid.RowHeadersWidth, 0)
                ' Room is client width less the row headers and, when the vertical bar shows, its
                ' thickness taken as the horizontal bar's height: 792 less 41 less 17 gives 734
                ' px.
                Dim Room = Grid.ClientSize.Width - Left - If(Grid.Controls.OfType(Of VScrollBar).Single.Visible, Bar.Height, 0)
                ' Hit-tests just right of the row headers at mid header height and returns the
                ' position in Shown of the column there, or -1 when none is hit.
                Dim FirstShown = Function() Shown.FindIndex(Function(c) c.Index = Grid.HitTest(Left + 3, Grid.ColumnHeadersHeight \ 2).ColumnIndex)
                Assert.True(Bar.Visible, Item.ToString)
                ' The right arrow is a square of the bar's height at its right end; for a bar 760
                ' by 17 its centre is (752, 8) after integer division.
                Dim p = Bar.PointToScreen(New Drawing.Point(Bar.Width - Bar.Height \ 2, Bar.Height \ 2))
                Xdo("mousemove " & p.X & " " & p.Y & " click 1")
                Assert.Equal(1, FirstShown())
                Assert.Equal(Shown(0).Width, Bar.Value)
                p = Bar.PointToScreen(New Drawing.Point(Bar.Height \ 2, Bar.Height \ 2))
                Xdo("mousemove " & p.X & " " & p.Y & " click 1")
                Assert.Equal(0, FirstShown())
                p = Bar.PointToScreen(New Drawing.Point(Bar.Height + 4, Bar.Height \ 2))
                ' Presses on the thumb just past the left arrow, drags a full bar width to the
                ' right so it passes the track's end, and releases; xdotool's sleep is in seconds.
                Xdo("mousemove " & p.X & " " & p.Y & " mousedown 1 sleep 0.2 mousemove " & (p.X + Bar.Width) & " " & p.Y & " sleep 0.2 mouseup 1")
                Dim k = FirstShown()
                Assert.True(Shown.Skip(k).Sum(Function(c) c.Width) <= Room, Item.ToString & ": " & Shown(k).Name & " first, last column cut")
                ' The value after the drag must equal the widths of the k columns scrolled out of
                ' view.
                Assert.Equal(Shown.Take(k).Sum(Function(c) c.Width), Bar.Value)
            Next
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
