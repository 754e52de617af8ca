Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports P005 = NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 005: the module page "Import Bewegungsdaten" (ctlImportBirdBase) and its converter clsConverter_BirdBase.</summary>
Public Class Part005ImportBirdBaseTests

    ''' <summary>Starts the program on a new PostgreSQL database as Part003ZusatzmoduleTests does.</summary>
    Private Shared Function Start(ByRef Cs As String, ByRef App As clsApplication) As frmMain
        Dim Name = "mbcs_p005bb_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
                App = New clsApplication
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

    Private Shared Function FindControl(Of T As Control)(Owner As Control) As T
        For Each c As Control In Owner.Controls
            If TypeOf c Is T Then Return CType(c, T)
            Dim Inner = FindControl(Of T)(c)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    Private Shared Sub SelectAll(Page As P005.ctlImportBirdBase)
        For Each r In Page.GridGroupingControl.Table.Records : r.SetSelected(True) : Next
    End Sub

    ''' <summary>
    ''' Seeds species TURMER, place "Teich" (district 1234) and ringer AB12, writes Line as FileName into the
    ''' unchecked folder of a new import folder, opens the page from the main window and checks the file there.
    ''' </summary>
    Private Shared Function CheckFile(Cs As String, App As clsApplication, Main As frmMain, Basis As String, FileName As String, Line As String, Ids As Guid()) As P005.ctlImportBirdBase
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, Art_Kuerzel_BirdBase) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 4, 'TURMER');" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@o, 7, 'Teich', 0, 0, 0, 1, 8.5, 52.1666667);" &
                                           "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES (@o, 28);" &
                                           "INSERT INTO tblRegionen (GUID_Region, GUID_Parent, Region, Euring, ID_Regiontyp, Flag_Valid, Flag_Visible, Flag_Deleted) VALUES (@r, @r, 'Kreis', '1234', 5, 1, 1, 0);" &
                                           "INSERT INTO tblGeometrieRegionMapping (GUID_GeometrieRegionMapping, GUID_Ort, GUID_Region) VALUES (@m, @o, @r);" &
                                           "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Code_Beringer, ID_Personentyp, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 'AB12', 4, 0, 1)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("o", Ids(0)) : cmd.Parameters.AddWithValue("r", Guid.NewGuid)
                cmd.Parameters.AddWithValue("m", Guid.NewGuid) : cmd.Parameters.AddWithValue("b", Ids(1))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        IO.Directory.CreateDirectory(IO.Path.Combine(Basis, "ungeprüft"))
        IO.File.WriteAllText(IO.Path.Combine(Basis, "ungeprüft", FileName), Line & vbCrLf)
        App.System.BirdBase_BasisFolder_Importe = Basis
        App.User.GUID_User = Guid.NewGuid.ToString ' the user of the session (the test session has none logged in)
        Main.Show()
        Main.ShowModule(ShortcutBar.eModule.ImportBirdBase)
        Dim Page = FindControl(Of P005.ctlImportBirdBase)(Main)
        Assert.True(Page.Visible)
        Page.FolderMode = P005.clsEnums.eTypeBirdBaseStatus.Ungeprueft
        Assert.Equal(1, Page.NumRows)
        SelectAll(Page)
        Page.DoCheckFiles()
        Return Page
    End Function

    ''' <summary>A ringing line of the ringers' program (BeriHidd SDF): centre DEW, ring 912345, Amsel (TURMER), male,
    ''' 01.05.2024 at "Teich" (district 1234, 52°10'N 8°30'E), ringer as given.</summary>
    Private Shared Function RingingLine(Ringer As String) As String
        Return "DEW" & "000912345" & " " & "TURMER " & "M" & Space(4) & " " & Space(17) & Space(4) & Space(4) & "0105" & Space(2) & Space(4) &
               "1234" & "Teich".PadRight(22) & "00" & Space(2) & "521000N0083000E" & "3" & Space(60) & Space(8) & "2024" & Ringer
    End Function

    ''' <summary>Runs Job with the page's message boxes closed as they come (as Part006Tests does), then cleans up.</summary>
    Private Shared Sub Run(Job As Action(Of String, clsApplication, frmMain, String))
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Dim Basis = IO.Path.Combine(IO.Path.GetTempPath, "p005bb_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Dim SavedBasis = App.System.BirdBase_BasisFolder_Importe
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       m.Close()
                                   Next
                               End Sub
            Try
                t.Start()
                Job(Cs, App, Main, Basis)
            Finally
                t.Stop()
                App.System.BirdBase_BasisFolder_Importe = SavedBasis
                Threading.Thread.CurrentThread.CurrentCulture = Culture
                Main.Close()
                Main.Dispose()
                If IO.Directory.Exists(Basis) Then IO.Directory.Delete(Basis, True)
            End Try
        End Using
    End Sub

    ' Job: the "Import Bewegungsdaten" page, opened from the main window, checks a ringing file of the ringers'
    ' program (BeriHidd SDF) in the import folder (unchecked -> checked) and imports it: the ringing is stored in
    ' tblDaten with ring, species, date, place and ringer (from the file name B<ringer><number>.sdf) and gets its
    ' case number in tblDatenZusatz; the file is recorded in tblImporte and moved to the imported folder.
    <Fact>
    Public Sub ImportBewegungsdaten_SdfRingingFile_IsCheckedAndImported()
        Run(Sub(Cs, App, Main, Basis)
                Dim Ort = Guid.NewGuid, Beringer = Guid.NewGuid
                Dim Page = CheckFile(Cs, App, Main, Basis, "BAB12001.sdf", RingingLine("AB12"), {Ort, Beringer})
                Page.FolderMode = P005.clsEnums.eTypeBirdBaseStatus.Geprueft_OK
                Assert.True(1 = Page.NumRows, String.Join(vbLf, IO.Directory.GetFiles(Basis, "*.log", IO.SearchOption.AllDirectories).Select(Function(f) IO.File.ReadAllText(f))))
                SelectAll(Page)
                ' an earlier run of this file that broke off before any row reached tblDaten left its record uncommitted
                Dim Broken As New clsImport(App) With {.FileName = "BAB12001.sdf", .ID_Importtyp = clsEnums.eImportTypes.BirdBaseSDF}
                Broken.Store()
                Page.DoImportFiles()
                Using c As New NpgsqlConnection(Cs)
                    c.Open()
                    Using cmd As New NpgsqlCommand("SELECT Zentrale, Ringnummer, ID_Art, Datum, ID_FundTyp, GUID_Ort, GUID_Beobachter FROM tblDaten", c)
                        Using r = cmd.ExecuteReader()
                            Assert.True(r.Read())
                            Assert.Equal("DEW", CStr(r(0)).Trim)
                            Assert.Equal("912345", CStr(r(1)).Trim)
                            Assert.Equal(2001, CInt(r(2)))
                            Assert.Equal(New Date(2024, 5, 1), CDate(r(3)).Date)
                            Assert.Equal(CInt(clsEnums.eFundTyp.Beringung), CInt(r(4)))
                            Assert.Equal(Ort.ToString, r(5).ToString, ignoreCase:=True)
                            Assert.Equal(Beringer.ToString, r(6).ToString, ignoreCase:=True)
                            Assert.False(r.Read())
                        End Using
                    End Using
                    Using cmd As New NpgsqlCommand("SELECT Aktenzeichen FROM tblDatenZusatz", c)
                        Assert.EndsWith("1/" & Now.Year, CStr(cmd.ExecuteScalar()))
                    End Using
                    Using cmd As New NpgsqlCommand("SELECT FileName, Flag_Commit FROM tblImporte ORDER BY ID_Import DESC", c)
                        Using r = cmd.ExecuteReader()
                            Assert.True(r.Read())
                            Assert.Equal("BAB12001.sdf", CStr(r(0)))
                            Assert.Equal(1, CInt(r(1)))
                        End Using
                    End Using
                End Using
                Assert.True(IO.File.Exists(IO.Path.Combine(Basis, "importiert", "BAB12001.sdf")))
            End Sub)
    End Sub

    ' Rule: a file whose ringer is unknown fails the check with a blocking error: it goes to the faulty folder with
    ' the error in its log and without a checksum, so the list marks it not importable.
    <Fact>
    Public Sub CheckFile_UnknownRinger_IsFaultyAndNotImportable()
        Run(Sub(Cs, App, Main, Basis)
                Dim Page = CheckFile(Cs, App, Main, Basis, "BZZ99001.sdf", RingingLine("ZZ99"), {Guid.NewGuid, Guid.NewGuid})
                Dim Faulty = IO.Path.Combine(Basis, "fehlerhaft")
                Assert.True(IO.File.Exists(IO.Path.Combine(Faulty, "BZZ99001.sdf")))
                Assert.Contains("Fehler: Zeile: 1: Der Beringer wurde nicht angegeben.", IO.File.ReadAllText(IO.Path.Combine(Faulty, "BZZ99001.log")))
                Assert.False(IO.File.Exists(IO.Path.Combine(Faulty, "BZZ99001.checksum")))
                Page.FolderMode = P005.clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft
                Assert.Equal("geprüfte Dateien, fehlerhaft, nicht importierbar", CStr(Page.GridGroupingControl.Table.Records(0).GetValue("ImportFileType")))
            End Sub)
    End Sub

    ' Rule: an iCORA row whose metal ring column holds a ring gets past the metal ring check (this one then stops at
    ' its too coarse coordinate), while a row marked "no metal" is skipped for having no metal ring.
    <Fact>
    Public Sub ConvertICoraRow_MetalRingGiven_IsNotSkippedAsMissing()
        Run(Sub(Cs, App, Main, Basis)
                Dim Converter As New P005.clsConverter_BirdBase(Main.Application)
                Dim Table As New DataTable
                For Each c In {"crar_id", "Metallring_R", "Genauigkeit_Koordinaten"} : Table.Columns.Add(c) : Next
                Assert.Null(Converter.DataRowItemToBeobachtung(Table.Rows.Add("1", "AB 12345", "5"), P005.clsEnums.eTypeBirdBaseSDF.ICora_CSV, False, 1))
                Assert.Equal("Die Koordinate ist zu ungenau. Die Beobachtung wird übersprungen.", Assert.Single(Converter.LastErrors).Message)
                Assert.Null(Converter.DataRowItemToBeobachtung(Table.Rows.Add("2", "no metal", "5"), P005.clsEnums.eTypeBirdBaseSDF.ICora_CSV, False, 2))
                Assert.Equal("Kein Metallring vorhanden. Die Beobachtung wird übersprungen.", Assert.Single(Converter.LastErrors).Message)
            End Sub)
    End Sub

    ' Rule: the reference number that names a resighting row of the small gulls' list ends with the row's report
    ' number (here in the error for the missing centre).
    <Fact>
    Public Sub ConvertLarusKleinRow_ReportNumber_EndsReferenceNumber()
        Run(Sub(Cs, App, Main, Basis)
                Dim Converter As New P005.clsConverter_BirdBase(Main.Application) With {.ID_Fundtyp = clsEnums.eFundTyp.Wiederfund}
                Dim Table As New DataTable
                For Each c In {"Ringnummer", "Zentrale", "Wiederfund_Nachweisnummer"} : Table.Columns.Add(c) : Next
                Assert.Null(Converter.DataRowItemToBeobachtung(Table.Rows.Add("123456", "", "17"), P005.clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV, False, 1))
                Assert.Equal("ID: W||123456|17", Assert.Single(Converter.LastErrors).ReferenzNummer)
            End Sub)
    End Sub

    ' Rule: a ringing file whose first line is empty is still recognised by the lines after it (the type probes skip
    ' a line too short for them), so it is checked without errors like the same file without the empty line.
    <Fact>
    Public Sub CheckFile_SdfRingingFileWithEmptyFirstLine_IsCheckedOk()
        Run(Sub(Cs, App, Main, Basis)
                CheckFile(Cs, App, Main, Basis, "BAB12001.sdf", vbCrLf & RingingLine("AB12"), {Guid.NewGuid, Guid.NewGuid})
                Assert.True(IO.File.Exists(IO.Path.Combine(Basis, "geprüft", "BAB12001.sdf")), String.Join(vbLf, IO.Directory.GetFiles(Basis, "*.log", IO.SearchOption.AllDirectories).Select(Function(f) IO.File.ReadAllText(f))))
                Assert.True(IO.File.Exists(IO.Path.Combine(Basis, "geprüft", "BAB12001.checksum")))
            End Sub)
    End Sub

    ' Rule: "SDF-Datei aktualisieren" can be run on the same file a second time; the backup of the first run is
    ' replaced by the new one instead of stopping the update.
    <Fact>
    Public Sub UpdateSdfFile_SecondTime_IsUpdatedAgain()
        Run(Sub(Cs, App, Main, Basis)
                Dim Page = CheckFile(Cs, App, Main, Basis, "BAB12001.sdf", RingingLine("AB12"), {Guid.NewGuid, Guid.NewGuid})
                Dim FilePath = IO.Path.Combine(Basis, "geprüft", "BAB12001.sdf")
                Assert.True(Page.DoUpdateFile(FilePath))
                Assert.True(Page.DoUpdateFile(FilePath))
                Assert.True(IO.File.Exists(FilePath))
                Assert.True(IO.File.Exists(FilePath & ".bak"))
            End Sub)
    End Sub

End Class
