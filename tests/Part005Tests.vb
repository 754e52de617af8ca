' Tests the application's export and import classes against a fresh PostgreSQL database per test.
' It covers CSV export of assessment criteria, a REST import's login check, table and shapefile
' imports of observations, and a Darwin Core archive export. NewSession clones and upgrades the
' project template, and Execute and AddSpecies seed reference rows with plain SQL. Exports call
' StartExport before DoExport and have their written file read back. Imports get a Properties
' object holding data, field mappings and value mappings, then StartImport runs and the new rows
' are queried through the session.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 005: the export and import classes on a PostgreSQL session.</summary>
Public Class Part005Tests

    ''' <summary>A new MultiBaseCS database, its schema created through the session's UpdateDataBase.</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        ' Eight hex digits of a new GUID give each test its own lower-case, unquoted database
        ' name; the bare connection string goes back through ByRef Cs for raw SQL, while the
        ' session connects with a Provider=NPGSQL prefix.
        Dim Name = "mbcs_if_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Creates the one-column table named in the SQL if the template lacks it, before the
            ' session connects and the schema update runs.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        ' On failure, UpdateDataBase's error text becomes the assertion message.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ''' <summary>
    ''' Runs one statement on its own short-lived connection, outside any session transaction, so
    ''' seeded rows are committed before the session reads them.
    ''' </summary>
    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ' Job: the KBS criteria of the habitat types go to a CSV file; only current criteria with a mapping id are written.
    <Fact>
    Public Sub KBSExport_WritesCurrentHabitatCriteriaToCsv()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Execute(Cs, "INSERT INTO tblFFHLRT (ID_LRT, Bezeichnung, CodeFFH) VALUES (1, 'Magere Flachland-Mähwiesen', '6510')")
        ' Row 1 is current (JahrBis NULL) with mapping 77 and should appear; row 2 ends in 2010
        ' and row 3 has ID_Mapping 0, so both are left out, leaving a header plus one data line.
        Execute(Cs, "INSERT INTO tblFFHKBSLRT (ID_KBSLRT, ID_LRT, ID_KBSLRTGruppe, Kriterium, A, B, C, ID_Mapping, JahrBis) VALUES " &
                    "(1, 1, 2, 'Artenreichtum', 'hoch', 'mittel', 'gering', 77, NULL), " &
                    "(2, 1, 2, 'Alt', 'a', 'b', 'c', 78, 2010), " &
                    "(3, 1, 2, 'Ohne Mapping', 'a', 'b', 'c', 0, NULL)")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "kbs_" & Guid.NewGuid.ToString("N") & ".csv")
        ' IsExportArten False selects the habitat-type criteria; the species test below sets it
        ' True.
        Dim Export As New clsExport_CSV_KBS(App) With {.FileName = FileName, .IsExportArten = False}
        Assert.True(Export.StartExport())
        Assert.True(Export.DoExport())
        Dim Lines = IO.File.ReadAllLines(FileName)
        IO.File.Delete(FileName)
        Assert.Equal(2, Lines.Length)
        Assert.Contains("rbpl_lrtid", Lines(0).ToLower)
        Assert.Contains("""6510""", Lines(1))
        Assert.Contains("""Artenreichtum""", Lines(1))
        ' The data line starts with the mapping id 77 unquoted, while text values such as 6510 and
        ' Artenreichtum are quoted.
        Assert.StartsWith("77,", Lines(1))
        ' After DoExport the work state is expected back at NoWork.
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eExportState.NoWork, Export.WorkState)
    End Sub

    ' Job: the KBS criteria of the species go to a CSV file with the criterion name in one column only.
    <Fact>
    Public Sub KBSExport_Species_WritesCriterionNameOnce()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code) VALUES " &
                    "(3001, '" & Guid.NewGuid.ToString & "', '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355')")
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_Projekt, ID_Mapping, JahrBis) VALUES (1, 3001, 1, 'Anzahl Reviere', 1, 4711, NULL)")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "kbs_" & Guid.NewGuid.ToString("N") & ".csv")
        Dim Export As New clsExport_CSV_KBS(App) With {.FileName = FileName, .IsExportArten = True}
        Assert.True(Export.StartExport())
        Assert.True(Export.DoExport())
        Dim Lines = IO.File.ReadAllLines(FileName)
        IO.File.Delete(FileName)
        ' The header is split on commas and each field stripped of quotes; Assert.Single proves
        ' exactly one column name starts with rbpa_param_name.
        Assert.Single(Lines(0).ToLower.Split(","c), Function(f) f.Trim(""""c).StartsWith("rbpa_param_name"))
        Assert.Contains(Lines, Function(l) l.Contains("""Anzahl Reviere"""))
    End Sub

    ' Job: the Werbeo import checks its login data before any request; without an e-mail address it stops with Cancel and logs why.
    <Fact>
    Public Sub WerbeoImport_WithoutEMail_CancelsAndLogsError()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' Messages and progress are off so no dialog opens; only the password is set, leaving the
        ' e-mail address empty.
        Dim Import As New clsImport_REST_Werbeo(App) With {.ShowMessages = False, .ShowProgress = False}
        Import.Properties.Password = "secret"
        Dim Errors As New List(Of String)
        AddHandler Import.LogError, Sub(ErrMsg As String) Errors.Add(ErrMsg)
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Cancel, Import.StartImport())
        ' Comparing the whole array requires exactly one logged message, so no other error is
        ' raised before Cancel.
        Assert.Equal({"Es ist keine E-Mail-Adresse festgelegt."}, Errors.ToArray())
    End Sub
    ''' <summary>
    ''' Name fills both the scientific and the German name column, and SystemCode is built from the
    ''' id, e.g. 2001 gives 4.0.0.2001.
    ''' </summary>
    Private Shared Sub AddSpecies(Cs As String, ID_Art As Integer, Name As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (@id, @guid, @code, @name, @name, 4)", c)
                cmd.Parameters.AddWithValue("id", ID_Art)
                cmd.Parameters.AddWithValue("guid", Guid.NewGuid)
                cmd.Parameters.AddWithValue("code", "4.0.0." & ID_Art)
                cmd.Parameters.AddWithValue("name", Name)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Job: observations of a CSV/table file are imported with species, date and WGS84 coordinates.
    <Fact>
    Public Sub FileImport_TableRows_BecomeObservations()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        AddSpecies(Cs, 2001, "Turdus merula")
        Dim Table As New DataTable("Import")
        ' Columns are added without a type, so every value reaches the import as a string,
        ' including the coordinates and ISO dates.
        For Each Col In {"Art", "Datum", "X", "Y", "Bemerkung"} : Table.Columns.Add(Col) : Next
        Table.Rows.Add("Turdus merula", "2024-05-01", "13.4", "52.5", "Amsel im Garten")
        Table.Rows.Add("Turdus merula", "2024-05-02", "13.5", "52.6", "zweite")
        Dim Import As New clsImport_File_Beobachtungen(App) With {.ShowProgress = False, .Properties = New clsImport_File_Beobachtungen_Properties}
        With Import.Properties
            .Import_DataTable = Table
            .FieldName_X = "X" : .FieldName_Y = "Y" : .Standard_ID_Toleranz = 1
            .Standard_EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            .ImportItemsWithoutCoords = True
            ' The key joins the target field and the upper-cased source value with a pipe,
            ' ID_ART|TURDUS MERULA, and maps it to species id 2001.
            .ValueMapping.Add("ID_ART|TURDUS MERULA", "2001")
            ' Art is resolved through ValueMapping into ID_Art, Datum is read as a date and
            ' Bemerkung as memo text; X and Y come in through FieldName_X and FieldName_Y instead.
            .FieldMapping.Add("Art", New clsImportTargetField("ID_Art", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Data_With_Reference_ID))
            .FieldMapping.Add("Datum", New clsImportTargetField("Datum", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Data_Date))
            .FieldMapping.Add("Bemerkung", New clsImportTargetField("Bemerkung", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Data_Memo))
        End With
        App.Database.BeginTransaction()
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        ' DLookup's COUNT(*) result is turned into text with CStr before being compared with "2".
        Assert.Equal("2", CStr(App.Database.DLookup("COUNT(*)", "tblDaten", "ID_Art=2001")))
        Assert.Equal("Amsel im Garten", App.Database.DLookup("Bemerkung", "tblDaten", "Datum='2024-05-01'"))
        ' The trailing 4 is xUnit's precision, comparing xWGS84 with 13.4 to four decimal places.
        Assert.Equal(13.4, CDbl(App.Database.DLookup("xWGS84", "tblDaten", "Datum='2024-05-01'")), 4)
    End Sub

    ' Job: an observation goes into a Darwin Core archive (occurrence.txt with the scientific name and WGS84 position).
    <Fact>
    Public Sub DarwinCoreExport_WritesOccurrenceArchive()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        App.TestLauf = True
        App.System.MainWindow = New Form
        AddSpecies(Cs, 2001, "Turdus merula")
        Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1), .Bemerkung = "Amsel"}
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        ' The UPDATE has no WHERE clause; it sets every tblDaten row, here placing the observation
        ' just stored at 13.4, 52.5.
        Execute(Cs, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5")
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "dwc_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim Export As New clsExport_DarwinCore(App) With {.FileName = IO.Path.Combine(Dir, "dwc.zip"), .ShowProgress = False, .Properties = New clsExport_DarwinCore_Properties With {.MetaData_Titel = "Test", .MetaData_Nachname = "Muster"}}
        Export.Observations.Add(B.GUID_Daten)
        Assert.True(Export.StartExport())
        Assert.True(Export.DoExport())
        Dim Occurrence As String
        ' occurrence.txt is read straight from its zip entry without extracting the archive.
        Using Zip = IO.Compression.ZipFile.OpenRead(Export.FileName)
            Using r As New IO.StreamReader(Zip.GetEntry("occurrence.txt").Open())
                Occurrence = r.ReadToEnd()
            End Using
        End Using
        IO.Directory.Delete(Dir, True)
        ' Splitting on both CRLF and LF and dropping empty entries gives a header and one record
        ' as two lines, whatever line ending the writer uses.
        Dim Lines = Occurrence.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(2, Lines.Length)
        Assert.Contains("Turdus merula", Lines(1))
        ' The record is tab-separated with latitude before longitude; tabs on both sides keep 52.5
        ' and 13.4 from matching inside longer values.
        Assert.Contains(vbTab & "52.5" & vbTab & "13.4" & vbTab, Lines(1))
    End Sub
    ' Job: the point features of a shapefile are imported as observations at their WGS84 position.
    <Fact>
    Public Sub FileImport_ShapePoints_BecomeObservations()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        AddSpecies(Cs, 2001, "Turdus merula")
        Dim Shape As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
        Shape.DataTable.Columns.Add("Art", GetType(String))
        Shape.DataTable.Columns.Add("Datum", GetType(String))
        ' The point (12.5, 51.3) is the only feature, and its position is what the assertions
        ' expect in xWGS84 and yWGS84.
        Dim F = Shape.AddFeature(New NetTopologySuite.Geometries.Point(12.5, 51.3))
        F.DataRow("Art") = "Turdus merula" : F.DataRow("Datum") = "2024-06-01"
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "pts_" & Guid.NewGuid.ToString("N") & ".shp")
        Shape.SaveAs(FileName, True)
        ' The shapefile is reopened from disk so the import gets features and attributes as read
        ' back from a saved file.
        Dim Opened = CType(DotSpatial.Data.FeatureSet.Open(FileName), DotSpatial.Data.FeatureSet)
        Dim Import As New clsImport_File_Beobachtungen(App) With {.ShowProgress = False, .Properties = New clsImport_File_Beobachtungen_Properties}
        With Import.Properties
            ' Features supply the geometry and DataTable the attributes; no FieldName_X/Y or EPSG
            ' is set, and the stored position is expected to come from the point itself.
            .Import_Features = Opened.Features
            .Import_DataTable = Opened.DataTable
            .Standard_ID_Toleranz = 1
            .ValueMapping.Add("ID_ART|TURDUS MERULA", "2001")
            .FieldMapping.Add("Art", New clsImportTargetField("ID_Art", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Data_With_Reference_ID))
            .FieldMapping.Add("Datum", New clsImportTargetField("Datum", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTargetFieldType.Data_Date))
        End With
        App.Database.BeginTransaction()
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        ' NumImported counts the imported rows; exactly one is expected for the single feature.
        Assert.Equal(1, Import.ImportStat.NumImported)
        Assert.Equal(12.5, CDbl(App.Database.DLookup("xWGS84", "tblDaten", "ID_Art=2001")), 4)
        Assert.Equal(51.3, CDbl(App.Database.DLookup("yWGS84", "tblDaten", "ID_Art=2001")), 4)
    End Sub
End Class
