Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: the FFH monitoring exports (BfN XML of species and habitat types, single and bulk; shapes; distribution and assessment Excel) on a small PostgreSQL database.</summary>
Public Class Part005FFHExportTests

    Private Const Sachsen As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen

    ''' <summary>A new project database with the FFH species 3001 (BfN code 1355, one criterion) and a study area of it
    ''' (site type 12 only when IsStudyArea) with one assessment in 2020; returns the area's GUID.</summary>
    Private Shared Function NewSession(IsStudyArea As Boolean, ByRef UG As Guid, Optional ByRef Cs As String = Nothing) As clsApplication
        Dim Name = "mbcs_p005ffh_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        UG = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code) VALUES " &
                    "(3001, '" & Guid.NewGuid.ToString & "', '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355')")
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, ID_Mapping, Flag_" & CInt(Sachsen) & ") VALUES (1, 3001, 8, 'Anzahl Reviere', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 4711, 1)")
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5) VALUES ('" & UG.ToString & "', 'Muldeaue', 0, 0, 0, 3, 3001, 'DE-4640-SN-KON-301', 1)")
        If IsStudyArea Then Execute(Cs, "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES ('" & UG.ToString & "', 12)")
        Execute(Cs, "INSERT INTO tblFFHBewertung (GUID_Bewertung, ID_KBS, ID_Art, GUID_Ort, Jahr, Wert_Long, Flag_Zeitraum) VALUES ('" & Guid.NewGuid.ToString & "', 1, 3001, '" & UG.ToString & "', 2020, 7, 0)")
        Return App
    End Function

    ''' <summary>Makes the study area one of the habitat type 6510 (one criterion, BfN parameter 815) with one assessment in 2020.</summary>
    Private Shared Sub AddHabitatType(Cs As String, UG As Guid)
        Execute(Cs, "INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (1, 'Magere Flachland-Mähwiesen', '6510')")
        Execute(Cs, "INSERT INTO tblFFHKBSLRT (ID_KBSLRT, ID_LRT, ID_KBSLRTGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Mapping, Flag_" & CInt(Sachsen) & ") VALUES (1, 1, 8, 'Anzahl Kennarten', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 815, 1)")
        Execute(Cs, "UPDATE tblGeometrie SET ID_LRT_FFH_BfN=1")
        Execute(Cs, "INSERT INTO tblFFHLRTBewertung (GUID_Bewertung, ID_KBSLRT, ID_LRT, GUID_Ort, Jahr, Wert_Long) VALUES ('" & Guid.NewGuid.ToString & "', 1, 1, '" & UG.ToString & "', 2020, 12)")
    End Sub

    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    Private Shared Function NewExport(App As clsApplication, UG As Guid) As NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_Arten
        Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_Arten(App)
        Export.Places.Add(UG.ToString)
        Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_Art_Properties With {.ID_Art = 3001, .Jahr = 2020, .Bundesland = Sachsen,
                                                                                   .BioReg = clsEnums.eBioGeogrRegion.Kontinental, .Personenkennzeichen = "P123"}
        Return Export
    End Function

    ' Job: the species export writes the XML file of a study area with one assessment: state, region, species code,
    ' contact, the site's BfN ID and the assessed value under its BfN parameter ID.
    <Fact>
    Public Sub Arten_DoExport_WritesSpeciesAndSite()
        Dim UG As Guid
        Dim App = NewSession(True, UG)
        Dim Export = NewExport(App, UG)
        Export.FileName = IO.Path.Combine(IO.Path.GetTempPath, "p005ffh_" & Guid.NewGuid.ToString("N") & ".xml")
        Try
            Assert.True(Export.StartExport())
            Assert.True(Export.DoExport(False))
            Dim Doc = XDocument.Load(Export.FileName)
            Assert.Equal("FFH_Monitoring_Arten", Doc.Root.Name.LocalName)
            Assert.Equal("SN", Doc.Root.Element("BiogeografischeRegion").Attribute("Bundesland").Value)
            Assert.Equal("KON", Doc.Root.Element("BiogeografischeRegion").Value)
            Assert.Equal("1355", Doc.Root.Element("Art").Value)
            Assert.Equal("P123", Doc.Root.Element("Ansprechpartner_Personenkennzeichen").Value)
            Dim Xml = Doc.ToString
            Assert.Contains(App.NetObjects.Functions.GetFFHIDOrtBfN("DE-4640-SN-KON-301"), Xml)
            Dim Werte = Doc.Descendants("Werte").Single()
            Assert.Equal("4711", Werte.Element("ParamID").Value)
            Assert.Equal("7", Werte.Element("ParamWert").Value)
        Finally
            IO.File.Delete(Export.FileName)
        End Try
    End Sub

    ' The check (as the FFH page's "XML-Exportfehler" analysis runs it) reports a place that is no study area (site
    ' type 12) as an export error of the species, and marks the place as not exportable.
    <Fact>
    Public Sub Arten_CheckExportData_ReportsPlaceWithoutStudyAreaType()
        Dim UG As Guid
        Dim App = NewSession(False, UG)
        Dim Export = NewExport(App, UG)
        Export.CheckExportData()
        Assert.True(Export.HasErrors)
        Dim [Error] = Export.FFHExportErrors.First(Function(e) e.ErrorMessage = "Der Ort ist kein FFH-Monitoring Untersuchungsgebiet.")
        Assert.Equal("1355", [Error].Art_Code)
        Assert.Equal("Muldeaue", [Error].Ortsbezeichnung)
        Assert.Contains(clsGlobalFunctions.FormatGUID_Std(UG.ToString), Export.GUIDs_Ort_Errors)
    End Sub

    ' Job: the bulk species export (settings of frmAssiExportFFHBulk) finds the study areas of the reporting period,
    ' checks them and writes one XML file per species, region, state and period into the chosen folder.
    <Fact>
    Public Sub ArtenBulk_DoExport_WritesFilePerSpeciesRegionAndState()
        Dim UG As Guid
        Dim App = NewSession(True, UG)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhbulk_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Main As New Form
            App.System.MainWindow = Main
            Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_Arten_Bulk(App) With {.ShowProgress = False}
            Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_Art_Bulk_Properties With {.FolderPath = Folder, .Jahr = 2020, .Personenkennzeichen = "P123"}
            Try
                Assert.True(Export.StartExport())
                Assert.True(Export.DoExport())
                Dim File = Assert.Single(IO.Directory.GetFiles(Folder, "*.xml"))
                Assert.EndsWith("_1355_KON_SN_" & App.NetObjects.Functions.GetFFHDataPeriodEndJahr(2020) & ".xml", File)
                Assert.Equal("1355", XDocument.Load(File).Root.Element("Art").Value)
            Finally
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Sub

    ' Job: the FFH shape export (settings of frmAssiExportFFHShape) writes the study areas of the species of a reporting
    ' period with site name, BfN code and species into a shapefile.
    <Fact>
    Public Sub Shape_DoExport_WritesStudyAreaOfSpecies()
        Dim UG As Guid, Cs As String = Nothing
        Dim App = NewSession(True, UG, Cs)
        Dim Wkb = {CByte(1)}.Concat(BitConverter.GetBytes(1)).Concat(BitConverter.GetBytes(12.5)).Concat(BitConverter.GetBytes(51.2)).ToArray
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("UPDATE tblGeometrie SET WKB=@w", c)
                cmd.Parameters.AddWithValue("w", Wkb)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhshp_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Main As New Form
            App.System.MainWindow = Main
            Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_Shape(App) With {.ShowProgress = False, .EPSG = 4326, .FileName = IO.Path.Combine(Folder, "ffh.shp")}
            Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_Shape_BFN_Monitoring_Properties With {.Jahr = 2020, .OnlyBundesmonitoring = False, .CheckFFHData = False}
            Try
                Assert.True(Export.StartExport())
                Assert.True(Export.DoExport())
                Dim Shape = DotSpatial.Data.FeatureSet.Open(Export.FileName)
                Dim Row = Assert.Single(Shape.Features).DataRow
                Assert.Equal("Muldeaue", Convert.ToString(Row("Ortsname")))
                Assert.Equal("1355", Convert.ToString(Row("BfN_Code")))
            Finally
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Sub

    ' Job: the habitat-type export writes the XML file of a study area of the type with one assessment: the type's
    ' FFH code and the assessed value under its BfN parameter ID.
    <Fact>
    Public Sub LRT_DoExport_WritesHabitatTypeAndValue()
        Dim UG As Guid, Cs As String = Nothing
        Dim App = NewSession(True, UG, Cs)
        AddHabitatType(Cs, UG)
        Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_LRT(App)
        Export.Places.Add(UG.ToString)
        Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_LRT_Properties With {.ID_LRT = 1, .Jahr = 2020, .Bundesland = Sachsen,
                                                                                                                 .BioReg = clsEnums.eBioGeogrRegion.Kontinental}
        Export.FileName = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhlrt_" & Guid.NewGuid.ToString("N") & ".xml")
        Try
            Assert.True(Export.StartExport())
            Assert.True(Export.DoExport(False))
            Dim Doc = XDocument.Load(Export.FileName)
            Assert.Equal("FFH_Monitoring_LRT", Doc.Root.Name.LocalName)
            Assert.Equal("6510", Doc.Root.Element("LRTTyp").Value)
            Dim Werte = Doc.Descendants("Werte").Single()
            Assert.Equal("815", Werte.Element("ParamID").Value)
            Assert.Equal("12", Werte.Element("ParamWert").Value)
            ' Sachsen-Anhalt is written as ST, not as Sachsen (SN).
            Export.Properties.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
            Assert.True(Export.StartExport())
            Assert.True(Export.DoExport(False))
            Assert.Equal("ST", XDocument.Load(Export.FileName).Root.Element("BiogeografischeRegion").Attribute("Bundesland").Value)
        Finally
            IO.File.Delete(Export.FileName)
        End Try
    End Sub

    ' Job: the species distribution export (settings of frmAssiExportFFHVerbreitung) lists, per FFH species and 10-km
    ' LAEA cell inside the state, the first and last year of the chosen observations in an Excel file.
    <Fact>
    Public Sub Verbreitung_DoExport_WritesSpeciesCellAndYears()
        Dim UG As Guid, Cs As String = Nothing
        Dim App = NewSession(True, UG, Cs)
        Dim B As New clsBeobachtung(App) With {.ID_Art = 3001, .Datum = New DateTime(2020, 5, 1)}
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Execute(Cs, "UPDATE tblDaten SET xWGS84=13.0, yWGS84=51.0, Jahr=2020, LAEACellCode=NULL")
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhvb_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Main As New Form
            App.System.MainWindow = Main
            Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_Arten_Verbreitung(App) With {.ShowProgress = False, .FileName = IO.Path.Combine(Folder, "verbreitung.xlsx")}
            Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties With {.Bundesland = Sachsen}
            Export.Observations.Add(B.GUID_Daten)
            Try
                Assert.True(Export.StartExport())
                Assert.True(Export.DoExport())
                Dim Text As New Text.StringBuilder
                Using Zip = IO.Compression.ZipFile.OpenRead(Export.FileName)
                    For Each Entry In Zip.Entries.Where(Function(e) e.FullName.EndsWith(".xml"))
                        Using R As New IO.StreamReader(Entry.Open()) : Text.Append(R.ReadToEnd()) : End Using
                    Next
                End Using
                Assert.Contains("1355", Text.ToString)
                Assert.Contains("10kmE", Text.ToString)
                ' Sachsen-Anhalt keeps its own outline and code: a record near Magdeburg is listed with ST.
                Execute(Cs, "UPDATE tblDaten SET xWGS84=11.6, yWGS84=52.1, LAEACellCode=NULL")
                Export.Properties.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen_Anhalt
                Export.FileName = IO.Path.Combine(Folder, "verbreitung_st.xlsx")
                Assert.True(Export.StartExport())
                Assert.True(Export.DoExport())
                Using Zip = IO.Compression.ZipFile.OpenRead(Export.FileName)
                    Assert.Contains(Zip.Entries, Function(e) e.FullName.EndsWith(".xml") AndAlso New IO.StreamReader(e.Open()).ReadToEnd().Contains(">ST<"))
                End Using
            Finally
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Sub

    ' Job: the Excel export of the FFH assessments of species (settings of clsExport's Excel_FFH_Bewertungen_Arten)
    ' lists each criterion of a study area and year with its value.
    <Fact>
    Public Sub FFHExcel_DoExport_ListsCriterionAndValue()
        Dim UG As Guid, Cs As String = Nothing
        Dim App = NewSession(True, UG, Cs)
        Execute(Cs, "UPDATE tblFFHKBS SET Flag_Deleted=0")
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhxl_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Main As New Form
            App.System.MainWindow = Main
            Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_FFH_Excel(App) With {.ShowProgress = False, .FileName = IO.Path.Combine(Folder, "ffh.xlsx")}
            Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_FFH_Excel_Properties With {.Jahr = 2020}
            Try
                Assert.True(Export.StartExport())
                Assert.True(Export.DoExport())
                Dim Text As New Text.StringBuilder
                Using Zip = IO.Compression.ZipFile.OpenRead(Export.FileName)
                    For Each Entry In Zip.Entries.Where(Function(e) e.FullName.EndsWith(".xml"))
                        Using R As New IO.StreamReader(Entry.Open()) : Text.Append(R.ReadToEnd()) : End Using
                    Next
                End Using
                Assert.Contains("Anzahl Reviere", Text.ToString)
                Assert.Contains("Muldeaue", Text.ToString)
            Finally
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Sub

    ' The FFH page's "XML-Exportfehler" analysis (ctlFFHAnalysis) runs the species export's check per species, period,
    ' state and region and lists a missing mandatory value of a study area in its grid.
    <Fact>
    Public Sub FFHAnalysis_XMLErrors_ListsMissingMandatoryValue()
        Dim UG As Guid, Cs As String = Nothing
        Dim App = NewSession(True, UG, Cs)
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, IDs_Required, Flag_" & CInt(Sachsen) & ") VALUES (2, 3001, 8, 'Gewässertyp', " & CInt(clsEnums.eFFHDataType.DT_Zusatzinfo) & ", 1, 1, '[99]', 1)")
        Using F As New Form, A As New NORNERIO.MultiBaseCS.Forms.ctlFFHAnalysis With {.Dock = DockStyle.Fill}
            F.Controls.Add(A)
            F.Show()
            A.Application = App
            A.ID_Art = 3001
            A.Jahr = 2020
            A.DoTool_XML_Erros()
            Dim Grid = A.GetType.GetProperty("GridControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).GetValue(A)
            Dim Rows = CType(CallByName(Grid, "DataSource", CallType.Get), DataTable).Rows.Cast(Of DataRow).ToList
            Dim Row = Assert.Single(Rows, Function(r) CStr(r("Fehler")) = "Wert bisher nicht ausgefüllt (Pflichtangabe)")
            Assert.Equal("1355", CStr(Row("Art-Code")))
            Assert.StartsWith("Muldeaue", CStr(Row("Untersuchungsgebiet")))
        End Using
    End Sub

    ' Job: the bulk habitat-type export (settings of frmAssiExportFFHBulk) writes one XML file per habitat type, region,
    ' state and period into the chosen folder.
    <Fact>
    Public Sub LRTBulk_DoExport_WritesFilePerHabitatType()
        Dim UG As Guid, Cs As String = Nothing
        Dim App = NewSession(True, UG, Cs)
        AddHabitatType(Cs, UG)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p005ffhlrtbulk_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Using Main As New Form
            App.System.MainWindow = Main
            Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_LRT_Bulk(App) With {.ShowProgress = False}
            Export.Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties With {.FolderPath = Folder, .Jahr = 2020}
            Try
                Assert.True(Export.StartExport())
                Assert.True(Export.DoExport())
                Dim File = Assert.Single(IO.Directory.GetFiles(Folder, "*.xml"))
                Assert.Equal("6510", XDocument.Load(File).Root.Element("LRTTyp").Value)
            Finally
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Sub

End Class
