' Checks that the BirdBase page's EURING code display shows the same line the BirdBase converter
' produces for the loaded ringing record. Start creates a fresh PostgreSQL database from the
' template and starts the main window the same way as the BatBase page tests, resetting the
' registry switches afterwards. The test stores one ringing, loads it on the page by centre,
' series and number, and captures the shown text with a timer while ShowCode_Euring blocks in its
' dialog. The expected line is then built by a separate converter for the same record.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports P005 = NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 003: the code display of the BirdBase page (ctlBirdBase) through the converter clsConverter_BirdBase (005).</summary>
Public Class Part003BirdBaseCodeTests

    ''' <summary>Starts the program on a new PostgreSQL database as Part003BirdBasePageTests does.</summary>
    Private Shared Function Start(ByRef Cs As String) As frmMain
        ' Each call gets its own database name; the connection string goes back to the caller
        ' through Cs.
        Dim Name = "mbcs_p003bc_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
            ' Old registry values are kept and put back, or deleted, once startup has returned.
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

    ' Job: on the BirdBase page, "EURING code" of the loaded ringing record shows the EURING 2000+ line the
    ' converter makes for that record (the display is read, then closed, by a timer).
    <Fact>
    Public Sub BirdBase_ShowCodeEuring_ShowsConverterLineOfRinging()
        Dim Cs As String = ""
        Dim Main = Start(Cs)
        ' Filled by the timer from the dialog; it stays Nothing if the dialog never appears, and
        ' the assertions then fail.
        Dim Shown As String = Nothing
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
            ' The centre, series and number set here are what LoadRingnummer searches for below.
            Dim B As New clsBirdBaseBeobachtung(Main.Application) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
                .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
            Assert.True(B.Store())

            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_BirdBase)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBase)(Main.Page)
            ' Loading sets Beringung_GUID_Daten, which both the code display and the expected line
            ' use.
            Assert.True(Page.LoadRingnummer("DEW", "X", "12345"))
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       ' ToList copies the list because closing a form changes
                                       ' OpenForms; Value is read before Close.
                                       For Each f In Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.frmInputExt)().ToList()
                                           Shown = f.Value : f.Close()
                                       Next
                                   End Sub
                t.Start()
                ' Blocks until the timer closes the input dialog; End Using then disposes the
                ' timer.
                Page.ShowCode_Euring(Page.Beringung_GUID_Daten)
            End Using
            ' Built with a fresh converter and mapping for the same record in EURING 2000+ format,
            ' with True as the last argument, so it does not depend on the page's own converter.
            Dim Expected = New P005.clsConverter_BirdBase(Main.Application, New P005.clsMapping_BirdBase(Main.Application)).BeobachtungToLine(
                Page.Beobachtungen.GetBeobachtung(Page.Beringung_GUID_Daten), P005.clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus, True)
            ' The fixed prefix pins centre, series and number, so the test also fails if page and
            ' converter went wrong in the same way.
            Assert.StartsWith("DEW|A0|X....12345|", Shown)
            Assert.Equal(Expected, Shown)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
