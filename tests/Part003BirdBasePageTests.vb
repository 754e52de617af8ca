Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the BirdBase module page (ctlBirdBase) in the main window.</summary>
Public Class Part003BirdBasePageTests

    ''' <summary>Starts the program on a new PostgreSQL database as an administrator sets it up (as Part003NavigationTests).</summary>
    Private Shared Function Start(Optional ByRef Cs As String = Nothing) As frmMain
        Dim Name = "mbcs_p003bb_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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

    ' Job: the BirdBase module selection shows the BirdBase page; loading a ring there shows the ringing record
    ' and lists the recovery stored before for that ring.
    <Fact>
    Public Sub BirdBase_LoadRingnummer_ShowsStoredRingingAndRecovery()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 0, 1);" &
                                               "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@o, 1, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", c)
                    cmd.Parameters.AddWithValue("b", Ringer) : cmd.Parameters.AddWithValue("o", Ort)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
            Assert.True(B.Store())
            Dim W As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Wiederfund, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #6/1/2025#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
            Assert.True(W.Store())

            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BirdBase)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase)(Main.Page)
            Assert.True(Page.LoadRingnummer("DEW", "X", "12345"))
            Assert.True(Page.HasBeringung)
            Assert.Equal(Guid.Parse(B.GUID_Daten), Guid.Parse(Page.Beringung_GUID_Daten))
            ' The ringing record fills the page's ring panel; the grid below lists the recovery.
            Assert.Contains("12345", CStr(CType(Page.Controls.Find("txtRingnummer", True)(0), NORNERIO.Standard.Controls.Eingabe).Value))
            Assert.Equal(1, Page.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub


    ' Job: the "Alle Nestverweise" grid of the BirdBase page turns horizontal scrolling off and gives each of its three
    ' columns a third of its width (QueryColWidth), after a ring is loaded and after its panel is widened: no scroll bar.
    <Fact>
    Public Sub BirdBase_Nestverweise_ThreeColumnsFillWidth()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#}
            Assert.True(B.Store())
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BirdBase)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase)(Main.Page)
            Dim Grid = CType(Page.Controls.Find("GridGroupingControlVerweise", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Dim Check = Sub()
                            System.Windows.Forms.Application.DoEvents()
                            Dim Widths = Grid.TableControl.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Width).ToList
                            Assert.Equal(3, Widths.Count)
                            Assert.All(Widths, Sub(w) Assert.InRange(w, (Grid.ClientSize.Width - 18) \ 3 - 1, (Grid.ClientSize.Width - 18) \ 3 + 1))
                            Assert.DoesNotContain(Grid.TableControl.Controls.OfType(Of HScrollBar), Function(h) h.Visible)
                        End Sub
            Assert.True(Page.LoadRingnummer("DEW", "X", "12345"))
            Check()
            Dim Splitter = CType(Page.Controls.Find("SplitterEingabeRight", True)(0), SplitContainer)
            Dim Before = Grid.Width
            Splitter.SplitterDistance += 120
            Assert.NotEqual(Before, Grid.Width)
            Check()
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: taking the chosen alias as ring number (alias list menu of the BirdBase page) swaps the alias with the
    ' ring: the ringing record moves to the alias ring and the alias row then holds the old ring as its alias (the
    ' alias row was looked up among the records still under the old ring, which had just been moved, so it kept both rings).
    <Fact>
    Public Sub BirdBase_SetAliasAsRingnummer_SwapsAliasRow()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        Try
            Main.Show()
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#}
            Assert.NotEqual("", B.AddAlias(New clsBirdBaseRingnummer(Main.Application) With {.Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "67890"}, clsEnums.eAliasTyp.Zusatzring))
            Assert.True(B.Store(bStoreAlias:=True))
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BirdBase)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase)(Main.Page)
            Assert.True(Page.LoadRingnummer("DEW", "X", "12345"))
            Dim Grid = CType(Page.Controls.Find("GridGroupingControlAlias", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Grid.Table.SelectedRecords.Clear()
            Grid.Table.SelectedRecords.AddRange(Grid.Table.FilteredRecords.ToArray)
            Assert.Equal(1, Grid.Table.SelectedRecords.Count)
            GetType(NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase).GetMethod("SetSelectedAliasAsRingnummer", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Page, Nothing)
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("SELECT Ringnummer, Alias_Ringnummer FROM tblRingnummerAlias", c)
                    Using r = cmd.ExecuteReader
                        Assert.True(r.Read)
                        Assert.Equal("67890", r.GetString(0))
                        Assert.Equal("12345", r.GetString(1))
                        Assert.False(r.Read)
                    End Using
                End Using
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the copy commands of the recovery grid's menu (GUID_Daten, observer, place, file number) with no row selected
    ' do nothing; they read the first selected row without checking that there is one (ArgumentOutOfRangeException).
    <Fact>
    Public Sub BirdBase_CopyCommands_NoRowSelected_DoNothing()
        Dim Main = Start()
        Try
            Main.Show()
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#}
            Assert.True(B.Store())
            Dim W As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Wiederfund, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #6/1/2025#}
            Assert.True(W.Store())
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BirdBase)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase)(Main.Page)
            Assert.True(Page.LoadRingnummer("DEW", "X", "12345"))
            Dim Grid = CType(GetType(NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase).GetProperty("GridGroupingControl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Page), NORNERIO.Standard.Controls.GridGroupingEx)
            Grid.Table.SelectedRecords.Clear()
            Assert.Equal(0, Grid.Table.SelectedRecords.Count)
            Dim Clicked = GetType(NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase).GetMethod("Menu_Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            For Each MenuID In {200026, 200027, 200028, 200029}
                Clicked.Invoke(Page, {New ToolStripMenuItem With {.Tag = MenuID}, EventArgs.Empty})
            Next
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
