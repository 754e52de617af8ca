Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: the FFH monitoring XML import (clsImport_FFH_Monitoring through clsImport) of a BfN species export.</summary>
Public Class Part005FFHImportTests

    Private Const Sachsen As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen

    ''' <summary>A new database with FFH species 3001 (BfN 1355, criterion 1 with BfN parameter 4711) and its study area
    ''' (BfN ID DE-4640-SN-KON-301, site type 12); with Value an assessment of 2020.</summary>
    Private Shared Function NewSession(UG As Guid, Value As Integer?, ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p005ffhi_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Execute(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.System.Bundesland = Sachsen
        App.TestLauf = True
        App.User.GUID_User = Guid.NewGuid.ToString
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code, ID_Gruppe) VALUES " &
                    "(3001, '" & Guid.NewGuid.ToString & "', '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355', 1000)")
        ' the exporter writes the species group as Taxtyp; the importer finds "<Taxtyp>_<Art>" through the BfN mapping (subsystem 12)
        Execute(Cs, "INSERT INTO tblArtenIDMapping (ID_ArtenIDMapping, ID_Art, ID_SubSystem, SubSystem, ID_Art_SubSystem, Flag_Deleted) VALUES (1, 3001, 12, 'BfN', '1000_1355', 0)")
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, ID_Mapping, Flag_Deleted, Flag_" & CInt(Sachsen) & ") VALUES (1, 3001, 8, 'Anzahl Reviere', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 4711, 0, 1)")
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES ('" & UG.ToString & "', 'Muldeaue', 0, 0, 0, 3, 3001, 'DE-4640-SN-KON-301', 1)")
        Execute(Cs, "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES ('" & UG.ToString & "', 12)")
        If Value.HasValue Then Execute(Cs, "INSERT INTO tblFFHBewertung (GUID_Bewertung, ID_KBS, ID_Art, GUID_Ort, Jahr, Wert_Long, Flag_Zeitraum) VALUES ('" & Guid.NewGuid.ToString & "', 1, 3001, '" & UG.ToString & "', 2020, " & Value.Value & ", 0)")
        Return App
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ' Job: an FFH species assessment exported as BfN XML (clsExport_BFN_Monitoring_Arten) is imported through clsImport
    ' (type XML_FFH_Monitoring, files as the Import menu sets them) into another database holding the same study area:
    ' the assessed value arrives under the criterion mapped to the BfN parameter.
    <Fact>
    Public Sub ExportThenImport_BringsAssessmentIntoOtherDatabase()
        Dim UG = Guid.NewGuid
        Dim CsA As String = "", CsB As String = ""
        Dim AppA = NewSession(UG, 7, CsA)
        Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_Arten(AppA)
        Export.Places.Add(UG.ToString)
        Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_Art_Properties With {.ID_Art = 3001, .Jahr = 2020, .Bundesland = Sachsen,
                                                                                   .BioReg = clsEnums.eBioGeogrRegion.Kontinental, .Personenkennzeichen = "P123"}
        Export.FileName = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhi_" & Guid.NewGuid.ToString("N") & ".xml")
        Assert.True(Export.StartExport())
        Assert.True(Export.DoExport(False))

        Dim AppB = NewSession(UG, Nothing, CsB)
        Using Main As New Form, t As New Timer With {.Interval = 200}
            AppB.System.MainWindow = Main
            ' the site question ("update the study area?") is answered No: the assessments are imported either way
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                       m.DialogResult = DialogResult.No
                                   Next
                               End Sub
            t.Start()
            Try
                Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = AppB, .Type = clsEnums.eImportTypes.XML_FFH_Monitoring, .ShowProgress = False,
                                                                                  .ShowImportResultMsgBox = False, .FileNames = {Export.FileName}}
                Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
                Assert.True(Import.ImportErrors.Count = 0, String.Join("; ", Import.ImportErrors.Select(Function(e) e.ToString)))
            Finally
                t.Stop()
                IO.File.Delete(Export.FileName)
            End Try
        End Using
        Dim Row = AppB.Database.GetDataset("SELECT Jahr, Wert_Long, GUID_Ort FROM tblFFHBewertung WHERE ID_KBS=1 AND ID_Art=3001").Tables(0).Rows.Cast(Of DataRow).Single()
        Assert.Equal({"2020", "7", UG.ToString}, {CStr(Row(0)), CStr(Row(1)), Guid.Parse(Row(2).ToString).ToString})
    End Sub

    ' Job: the reference list update (clsImport type MBREF_Referenzlistenupdate, as the Import menu starts it) checks the
    ' file before it empties any reference table: an .mbrefx archive that is not the two-part reference list is refused
    ' and the species list stays as it was.
    <Fact>
    Public Sub ReferenceUpdate_InvalidArchive_LeavesReferenceTables()
        Dim Cs As String = ""
        Dim App = NewSession(Guid.NewGuid, Nothing, Cs)
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath, "p005mbref_" & Guid.NewGuid.ToString("N") & ".mbrefx")
        Using Zip = IO.Compression.ZipFile.Open(FileName, IO.Compression.ZipArchiveMode.Create)
            Using W As New IO.StreamWriter(Zip.CreateEntry("MBRefX.xml").Open()) : W.Write("<NewDataSet />") : End Using
        End Using
        Using Main As New Form, t As New Timer With {.Interval = 200}
            App.System.MainWindow = Main
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList() : m.Close() : Next
                               End Sub
            t.Start()
            Try
                Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = clsEnums.eImportTypes.MBREF_Referenzlistenupdate, .ShowProgress = False,
                                                                                  .ShowImportResultMsgBox = False, .FileName = FileName}
                Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Cancel, Import.StartImport())
            Finally
                t.Stop()
                IO.File.Delete(FileName)
            End Try
        End Using
        Assert.Equal("Lutra lutra", CStr(App.Database.DLookup("Art_Wissenschaftlich", "tblArten", "ID_Art=3001")))
    End Sub

    ' Job: two FFH files are imported together (clsImport, type XML_FFH_Monitoring, as the Import menu sets several files)
    ' and the first is not well-formed XML: that file is skipped and the assessment of the other file arrives.
    <Fact>
    Public Sub ImportTwoFiles_FirstNotWellFormed_ImportsAssessmentOfSecond()
        Dim UG = Guid.NewGuid
        Dim CsA As String = "", CsB As String = ""
        Dim AppA = NewSession(UG, 7, CsA)
        Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_Arten(AppA)
        Export.Places.Add(UG.ToString)
        Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_Art_Properties With {.ID_Art = 3001, .Jahr = 2020, .Bundesland = Sachsen,
                                                                                   .BioReg = clsEnums.eBioGeogrRegion.Kontinental, .Personenkennzeichen = "P123"}
        Export.FileName = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhi_" & Guid.NewGuid.ToString("N") & ".xml")
        Assert.True(Export.StartExport())
        Assert.True(Export.DoExport(False))
        Dim Broken = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhi_" & Guid.NewGuid.ToString("N") & ".xml")
        IO.File.WriteAllText(Broken, "<FFH_Monitoring_Arten><ListeUntersuchungsflaeche>")

        Dim AppB = NewSession(UG, Nothing, CsB)
        Using Main As New Form, t As New Timer With {.Interval = 200}
            AppB.System.MainWindow = Main
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                       m.DialogResult = DialogResult.No
                                   Next
                               End Sub
            t.Start()
            Try
                Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = AppB, .Type = clsEnums.eImportTypes.XML_FFH_Monitoring, .ShowProgress = False,
                                                                                  .ShowImportResultMsgBox = False, .FileNames = {Broken, Export.FileName}}
                Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
            Finally
                t.Stop()
                IO.File.Delete(Export.FileName)
                IO.File.Delete(Broken)
            End Try
        End Using
        Dim Row = AppB.Database.GetDataset("SELECT Wert_Long FROM tblFFHBewertung WHERE ID_KBS=1 AND ID_Art=3001").Tables(0).Rows.Cast(Of DataRow).Single()
        Assert.Equal("7", CStr(Row(0)))
    End Sub

End Class
