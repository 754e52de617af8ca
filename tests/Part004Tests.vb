' Checks the FFH report's PDF output and one data function against fresh PostgreSQL databases.
' NewSession copies the project template into a new database, connects a clsApplication to it
' directly without starting the user interface, and brings the schema up to date. The report tests
' then seed rows with SQL, write the report to a temporary PDF and search the raw page content for
' the expected names.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.FunctionClasses.FFHReport
Imports Npgsql

''' <summary>Part 004: the FFH report (FFHReport namespace) written as PDF from a PostgreSQL session.</summary>
Public Class Part004Tests

    ''' <summary>
    ''' Database setup as in the other parts, but the application connects through
    ''' ConnectDataBaseConnectionString; an empty ErrorMsg and a successful UpdateDataBase are both
    ''' required before a test continues.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_ffh_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        Return App
    End Function

    ' Job: an FFH report written as PDF for a small FFH data set (one site, one FFH species with one record).
    <Fact>
    Public Sub FFHReport_SmallDataSet_WritesPdfWithSiteAndSpecies()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' One place with a single 2020 record of a species whose FFH column is 'II, IV'; the
            ' report year 2020 matches that record's Jahr.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Hasenwiese', 0, 0, 0, 1); " &
                                           "INSERT INTO tblArten (GUID_Art, ID_Art, Art_Deutsch, Art_Wissenschaftlich, FFH) VALUES (@a, 4711, 'Kammmolch', 'Triturus cristatus', 'II, IV'); " &
                                           "INSERT INTO tblDaten (GUID_Daten, ID_Daten, GUID_Ort, ID_Art, Jahr, Monat, Datum) VALUES (@d, 1, @o, 4711, 2020, 5, '2020-05-12')", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("d", Guid.NewGuid) : cmd.Parameters.AddWithValue("a", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' A new file name per run keeps repeated or parallel runs from sharing a PDF.
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "ffh_" & Guid.NewGuid.ToString("N") & ".pdf")
        Dim Report As New clsFFHPDFExport With {.Application = App, .GUID_Ort = Ort.ToString, .Jahr = 2020, .PDFFileName = FileName,
            .IsExportOrtsImages = False, .IsExportBeobachtungen = clsFFHPDFExport.eExportBeobachtungen.Vollstaendig, .IsExportBewertungen = clsFFHPDFExport.eExportBewertungen.KeinExport}
        Assert.True(Report.SavePDFFile())
        Dim Text As New Text.StringBuilder
        ' GetPageContent returns each page's raw content stream; decoded as Windows-1252, the
        ' search finds names only where they stand as plain text in that stream.
        Dim Reader As New iTextSharp.text.pdf.PdfReader(FileName)
        For p = 1 To Reader.NumberOfPages
            Text.Append(System.Text.Encoding.GetEncoding(1252).GetString(Reader.GetPageContent(p)))
        Next
        Reader.Close()
        ' The file is deleted before the assertions, so a failing content check leaves no PDF
        ' behind.
        IO.File.Delete(FileName)
        Assert.Contains("Hasenwiese", Text.ToString)
        Assert.Contains("Kammmolch", Text.ToString)
    End Sub

    ' Job: two FFH species sharing German name and FFH value, with records in interleaved years, are listed once each.
    <Fact>
    Public Sub FFHReport_SpeciesSharingGermanName_AreListedOnceEach()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Species 4711 and 4712 share German name and FFH value but differ in scientific name;
            ' their records run 4711, 4712, 4711 over 2018 to 2020, so rows of 4711 are not
            ' adjacent when ordered by year.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Hasenwiese', 0, 0, 0, 1); " &
                                           "INSERT INTO tblArten (GUID_Art, ID_Art, Art_Deutsch, Art_Wissenschaftlich, FFH) VALUES (@a1, 4711, 'Kammmolch', 'Triturus cristatus', 'II, IV'), (@a2, 4712, 'Kammmolch', 'Triturus carnifex', 'II, IV'); " &
                                           "INSERT INTO tblDaten (GUID_Daten, ID_Daten, GUID_Ort, ID_Art, Jahr, Monat, Datum) VALUES (@d1, 1, @o, 4711, 2018, 5, '2018-05-12'), (@d2, 2, @o, 4712, 2019, 5, '2019-05-12'), (@d3, 3, @o, 4711, 2020, 5, '2020-05-12')", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("a1", Guid.NewGuid) : cmd.Parameters.AddWithValue("a2", Guid.NewGuid)
                cmd.Parameters.AddWithValue("d1", Guid.NewGuid) : cmd.Parameters.AddWithValue("d2", Guid.NewGuid) : cmd.Parameters.AddWithValue("d3", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "ffh_" & Guid.NewGuid.ToString("N") & ".pdf")
        Dim Report As New clsFFHPDFExport With {.Application = App, .GUID_Ort = Ort.ToString, .Jahr = 2020, .PDFFileName = FileName,
            .IsExportOrtsImages = False, .IsExportBeobachtungen = clsFFHPDFExport.eExportBeobachtungen.Uebersicht, .IsExportBewertungen = clsFFHPDFExport.eExportBewertungen.KeinExport}
        Assert.True(Report.SavePDFFile())
        Dim Content As New Text.StringBuilder
        Dim Reader As New iTextSharp.text.pdf.PdfReader(FileName)
        For p = 1 To Reader.NumberOfPages
            Content.Append(System.Text.Encoding.GetEncoding(1252).GetString(Reader.GetPageContent(p)))
        Next
        Reader.Close()
        IO.File.Delete(FileName)
        ' The overview has one row per species entry; split rows would list Triturus cristatus twice.
        Assert.Equal(1, System.Text.RegularExpressions.Regex.Matches(Content.ToString, "Triturus cristatus").Count)
        Assert.Equal(1, System.Text.RegularExpressions.Regex.Matches(Content.ToString, "Triturus carnifex").Count)
    End Sub

    ' Job: renewing MTB/MTBQ over a list of blank record GUIDs finishes without error.
    <Fact>
    Public Sub DataFunctions_RenewMtbMtbq_BlankGuids_ReturnsTrue()
        Dim Cs As String = Nothing
        ' The list holds one empty and one whitespace-only GUID and no real one; with
        ' UseTransaction set, DoWork must still return True.
        Dim DataFunctions As New NORNERIO.MultiBaseCS.FunctionClasses.clsDataFunctions With {.Application = NewSession(Cs), .UseTransaction = True,
            .WorkMode = NORNERIO.MultiBaseCS.FunctionClasses.clsDataFunctions.eWorkMode.Renew_MTB_MTBQ, .GUID_Daten = New List(Of String) From {"", " "}}
        Assert.True(DataFunctions.DoWork())
    End Sub
End Class
