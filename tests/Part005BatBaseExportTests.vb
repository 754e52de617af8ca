' Runs the BatBase and BirdBase exports end to end. NewSession prepares a fresh database and
' application, AddRinging stores one bat ringing of ring H12345 and puts its record into the
' export's Observations, and each test then sets the export-specific properties, calls StartExport
' and reads the written file back. The exports run with progress display and result message box
' turned off and EPSG 4326, and every output goes to a unique temporary file or folder that the
' test deletes after reading.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: the BatBase/BirdBase exports, run through clsExport as the main menu runs them.</summary>
Public Class Part005BatBaseExportTests

    ''' <summary>
    ''' Besides the connection and schema update shared with other parts, the session is marked as a
    ''' test run and given a plain form as main window, which is never shown here.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p005bbx_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.TestLauf = True
        App.System.MainWindow = New Form
        Return App
    End Function

    ''' <summary>A stored bat ringing of ring H12345 (as Part003BatBasePageTests stores it), added to the export's selection.</summary>
    Private Shared Sub AddRinging(App As clsApplication, Cs As String, Exp As NORNERIO.MultiBaseCS.Interfaces.clsExport)
        ' Observer and place get new GUIDs; the place carries the WGS84 coordinates 8.5 and 52.1.
        Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 0, 1);" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@o, 1, 'Stollen', 0, 0, 0, 1, 8.5, 52.1)", c)
                cmd.Parameters.AddWithValue("b", Ringer) : cmd.Parameters.AddWithValue("o", Ort)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' VB date literals are always month/day/year, so #5/1/2024# is 1 May 2024 under any
        ' culture.
        Dim B As New clsBatBaseBeobachtung(App, "", "H12345") With {.ID_FundTyp = clsEnums.eFundTyp.Beringung,
            .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
        ' Store must succeed before its GUID_Daten is added, so the export's selection holds this
        ' record.
        Assert.True(B.Store())
        Exp.Observations.Add(B.GUID_Daten)
    End Sub

    ' Job: menu Export > BatBase CSV: the settings the wizard hands to clsExport (data output, all data of the ring)
    ' write a CSV file whose data row holds the ringing's ring number.
    <Fact>
    Public Sub CsvBatBaseExport_Ringing_IsWrittenToFile()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.CSV_BatBase, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddRinging(App, Cs, Exp)
        ' Years 2020 to 2025 enclose the ringing year 2024.
        With Exp.Properties_Export_CSV_BatBase
            .StartJahr = 2020 : .EndJahr = 2025
            .ModusCSVAusgabe = clsEnums.eBatBaseModusCSVAusgabe.Datenausgabe
            .ModusZeitraumWinterquartier = clsEnums.eBatBaseZeitraumModusWinterquartier.Starre_Daten
        End With
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "batbase_" & Guid.NewGuid.ToString("N") & ".csv")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        ' Lines starting with # are dropped so only data lines are searched.
        Dim Lines = IO.File.ReadAllLines(Exp.FileName).Where(Function(l) Not l.StartsWith("#")).ToList
        IO.File.Delete(Exp.FileName)
        Assert.Contains(Lines, Function(l) l.Contains("H12345"))
    End Sub

    ' A ringing whose stored coordinates are empty (no xWGS84/yWGS84) is still written to the BatBase CSV file.
    <Fact>
    Public Sub CsvBatBaseExport_RingingWithoutCoordinates_IsWrittenToFile()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.CSV_BatBase, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddRinging(App, Cs, Exp)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The update has no WHERE clause, so it clears the coordinates of every tblDaten row,
            ' the ringing's included; the place in tblGeometrie keeps its own coordinates.
            Using cmd As New NpgsqlCommand("UPDATE tblDaten SET xWGS84=NULL, yWGS84=NULL", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        With Exp.Properties_Export_CSV_BatBase
            .StartJahr = 2020 : .EndJahr = 2025
            .ModusCSVAusgabe = clsEnums.eBatBaseModusCSVAusgabe.Datenausgabe
            .ModusZeitraumWinterquartier = clsEnums.eBatBaseZeitraumModusWinterquartier.Starre_Daten
        End With
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "batbase_" & Guid.NewGuid.ToString("N") & ".csv")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Lines = IO.File.ReadAllLines(Exp.FileName).Where(Function(l) Not l.StartsWith("#")).ToList
        IO.File.Delete(Exp.FileName)
        Assert.Contains(Lines, Function(l) l.Contains("H12345"))
    End Sub

    ' Job: menu Export > BatBase Shape: the settings the shape wizard hands to clsExport (single places) write a
    ' point shapefile whose feature carries the ringing's ring number at the ringing place.
    <Fact>
    Public Sub ShapeBatBaseExport_Ringing_BecomesPoint()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Shape_BatBase, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddRinging(App, Cs, Exp)
        Exp.Properties_Export_Shape_BatBase.ExportModus = NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Orte_Single
        ' A shapefile is written as several files sharing one base name, so each run gets its own
        ' folder that is removed as a whole.
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "bbshp_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Exp.FileName = IO.Path.Combine(Dir, "batbase.shp")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Shape = DotSpatial.Data.FeatureSet.Open(Exp.FileName)
        ' Exactly one feature is expected for the single ringing at its place.
        Assert.Equal(1, Shape.Features.Count)
        ' Contains checks only the digits 12345, so the field may keep or drop the H prefix.
        Assert.Contains("12345", Convert.ToString(Shape.Features(0).DataRow("Ringnummer")))
        IO.Directory.Delete(Dir, True)
    End Sub

    ' Rule: the recapture history writes one character per year from StartJahr to EndJahr, 1 for the ringing
    ' year and for each year with a recapture of the same ring.
    <Fact>
    Public Sub CsvBatBaseExport_History_MarksRingingAndRecaptureYears()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.CSV_BatBase, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddRinging(App, Cs, Exp)
        ' The recapture has the same ring and is dated 1 June 2025; it is stored but not added to
        ' Observations, and has no place or observer.
        Dim W As New clsBatBaseBeobachtung(App, "", "H12345") With {.ID_FundTyp = clsEnums.eFundTyp.Wiederfund, .ID_Art = 1, .Datum = #6/1/2025#}
        Assert.True(W.Store())
        With Exp.Properties_Export_CSV_BatBase
            ' With years 2023 to 2025 the history has three characters: 2023 has no event (0),
            ' 2024 the ringing (1), 2025 the recapture (1), giving 011.
            .StartJahr = 2023 : .EndJahr = 2025
            .ModusCSVAusgabe = clsEnums.eBatBaseModusCSVAusgabe.WiederfundHistorie
            .ModusZeitraumWinterquartier = clsEnums.eBatBaseZeitraumModusWinterquartier.Starre_Daten
        End With
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "batbase_" & Guid.NewGuid.ToString("N") & ".csv")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Lines = IO.File.ReadAllLines(Exp.FileName).Where(Function(l) Not l.StartsWith("#")).ToList
        IO.File.Delete(Exp.FileName)
        ' The doubled quotes make the line end in "011" including its quote marks, so the last
        ' field must be the quoted history string.
        Assert.Contains(Lines, Function(l) l.Contains("H12345") AndAlso l.EndsWith("""011"""))
    End Sub

    ' Job: menu Export > BirdBase (ring data, SDF): the settings the BirdBase wizard hands to clsExport write the
    ' ringing to the ringing file, with its ring number.
    <Fact>
    Public Sub BirdBaseExport_Ringing_IsWrittenToRingingFile()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.BirdBase, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Code_Beringer, ID_Personentyp, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 'AB12', 4, 0, 1);" &
                                           "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@o, 7, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", c)
                cmd.Parameters.AddWithValue("b", Ringer) : cmd.Parameters.AddWithValue("o", Ort)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Unlike the bat ringing, the bird ring is given as separate Zentrale, Ringserie and
        ' Ringnummer values.
        Dim B As New clsBirdBaseBeobachtung(App) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
            .ID_Art = 1, .ID_Alter = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
        Assert.True(B.Store())
        Exp.Observations.Add(B.GUID_Daten)
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "bbsdf_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        ' Ringings and recaptures go to separate SDF file names in one folder, and Exp.FileName is
        ' set to the ringing file as well.
        With Exp.Properties_Export_BirdBase
            .Export_Type = clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF
            .FileName_Beringungen = IO.Path.Combine(Dir, "beringungen.sdf")
            .FileName_Wiederfunde = IO.Path.Combine(Dir, "wiederfunde.sdf")
        End With
        Exp.FileName = Exp.Properties_Export_BirdBase.FileName_Beringungen
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        ' The ringing file is read as text before the folder is deleted, and it only needs to
        ' contain the number 12345.
        Dim Text = IO.File.ReadAllText(Exp.Properties_Export_BirdBase.FileName_Beringungen)
        IO.Directory.Delete(Dir, True)
        Assert.Contains("12345", Text)
    End Sub

End Class
