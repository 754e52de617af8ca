Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: the FFH PDF export (clsExport_FFH_PDF, started by clsExport for PDF_FFH_Arten/PDF_FFH_LRT) on a small PostgreSQL database.</summary>
Public Class Part005FFHPdfTests

    Private Const Sachsen As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen

    ''' <summary>A new project database with the FFH species 3001 (BfN code 1355), the habitat type 6510 and a study area
    ''' (site type 12, flagged for the period of 2020) assessed for both in 2020.</summary>
    Private Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_p005ffhpdf_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Execute(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.System.Bundesland = Sachsen
        App.TestLauf = True
        Dim UG = Guid.NewGuid.ToString
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code) VALUES " &
                    "(3001, '" & Guid.NewGuid.ToString & "', '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355')")
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, Flag_" & CInt(Sachsen) & ") VALUES (1, 3001, 8, 'Anzahl Reviere', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 1)")
        Execute(Cs, "INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (1, 'Magere Flachland-Mähwiesen', '6510')")
        Execute(Cs, "INSERT INTO tblFFHKBSLRT (ID_KBSLRT, ID_LRT, ID_KBSLRTGruppe, Kriterium, ID_DataType, Flag_Visible, Flag_" & CInt(Sachsen) & ") VALUES (1, 1, 8, 'Anzahl Kennarten', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1)")
        Execute(Cs, "INSERT INTO tblGeometrie (ID_Ort, GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_LRT_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES (1, '" & UG & "', 'Muldeaue', 0, 0, 0, 3, 3001, 1, 'DE-4640-SN-KON-301', 1)")
        Execute(Cs, "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES ('" & UG & "', 12)")
        Execute(Cs, "INSERT INTO tblFFHBewertung (GUID_Bewertung, ID_KBS, ID_Art, GUID_Ort, Jahr, Wert_Long, Flag_Zeitraum) VALUES ('" & Guid.NewGuid.ToString & "', 1, 3001, '" & UG & "', 2020, 7, 0)")
        Execute(Cs, "INSERT INTO tblFFHLRTBewertung (GUID_Bewertung, ID_KBSLRT, ID_LRT, GUID_Ort, Jahr, Wert_Long) VALUES ('" & Guid.NewGuid.ToString & "', 1, 1, '" & UG & "', 2020, 12)")
        Return App
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ''' <summary>Runs clsExport for the type with the settings frmAssiExportFFHPDF hands on and returns the one PDF written
    ''' into the folder (name and text).</summary>
    Private Shared Function RunExport(Type As clsEnums.eExportTypes, ExportType As clsEnums.eFFHExportType, PDFType As clsEnums.eFFHExportPDFType, ByRef FileName As String) As String
        Dim App = NewSession()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhpdf_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Main As New Form
            App.System.MainWindow = Main
            Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = Type, .ShowProgress = False, .IsShowExportResultMsgBox = False}
            With Exp.Properties_Export_FFH_PDF
                .ExportType = ExportType : .ExportPDFType = PDFType : .ExportModus = clsEnums.eFFHMode.FFHMonitoring
                .Jahr = 2020 : .FolderPath = Folder : .Bundesland = Sachsen
            End With
            Try
                Dim sError As String = ""
                Assert.True(Exp.StartExport(sError), sError)
                Dim File = Assert.Single(IO.Directory.GetFiles(Folder, "*.pdf"))
                FileName = IO.Path.GetFileName(File)
                Dim Bytes = IO.File.ReadAllBytes(File)
                Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(Bytes, 0, 4))
                Dim Reader As New iTextSharp.text.pdf.PdfReader(Bytes)
                Dim Content As New Text.StringBuilder
                For Page = 1 To Reader.NumberOfPages
                    Content.Append(Text.Encoding.GetEncoding(1252).GetString(Reader.GetPageContent(Page)))
                Next
                Return Content.ToString
            Finally
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: menu Export > FFH-PDF (Arten): the survey form of the species' study area is written as "<FFH code>_<period>_EB.pdf".
    ' Fault mended: the survey-form query read ID_Art/ID_LRT from tblGeometrie, which holds them as ID_Art_FFH_BfN/ID_LRT_FFH_BfN.
    <Fact>
    Public Sub Arten_Erfassungsbogen_WritesPdfOfStudyArea()
        Dim FileName As String = Nothing
        Dim Text = RunExport(clsEnums.eExportTypes.PDF_FFH_Arten, clsEnums.eFFHExportType.Arten, clsEnums.eFFHExportPDFType.Erfassungsbogen, FileName)
        Assert.StartsWith("DE-4640-SN-KON-301_", FileName)
        Assert.EndsWith("_EB.pdf", FileName)
        Assert.Contains("(Muldeaue)", Text)
        Assert.Contains("(Fischotter)", Text)
    End Sub

    ' Job: menu Export > FFH-PDF (LRT): the summary of the habitat type's assessed study area is written as "<FFH code>_<period>.pdf".
    <Fact>
    Public Sub LRT_Zusammenfassung_WritesPdfOfStudyArea()
        Dim FileName As String = Nothing
        Dim Text = RunExport(clsEnums.eExportTypes.PDF_FFH_LRT, clsEnums.eFFHExportType.LRT, clsEnums.eFFHExportPDFType.Zusammenfassung, FileName)
        Assert.Matches("^DE-4640-SN-KON-301_\d{4}-\d{4}\.pdf$", FileName)
        Assert.Contains("(Muldeaue)", Text)
        Assert.Contains("(Kennarten)", Text)
    End Sub

    ' Job: FFH-PDF (LRT) summary: a study area whose assessment of the period names no habitat type (ID_LRT 0) gets no
    ' document, and the export reports the failure.
    <Fact>
    Public Sub LRT_Zusammenfassung_AssessmentWithoutHabitatType_ReportsFailure()
        Dim App = NewSession()
        App.Database.Execute("UPDATE tblFFHLRTBewertung SET ID_LRT=0")
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhpdf_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Main As New Form
            App.System.MainWindow = Main
            Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport_FFH_PDF(App) With {.ShowProgress = False, .Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_FFH_PDF_Properties With {
                .ExportType = clsEnums.eFFHExportType.LRT, .ExportPDFType = clsEnums.eFFHExportPDFType.Zusammenfassung, .ExportModus = clsEnums.eFFHMode.FFHMonitoring, .Jahr = 2020, .FolderPath = Folder, .Bundesland = Sachsen}}
            Try
                Assert.True(Exp.StartExport())
                Assert.False(Exp.DoExport())
                Assert.True(Exp.HasErrors)
            Finally
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Sub

End Class
