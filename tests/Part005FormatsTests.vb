' Tests that run the export and import formats end to end, each on a new PostgreSQL database
' cloned from the project template. Every test calls NewSession for its own database, which holds
' one species, 2001. It then builds a clsExport or clsImport the way the menu does and calls
' StartExport or StartImport. Results are checked either in the written file (OpenXml, DotSpatial,
' clsODS or a zip reader) or directly in the tables over Npgsql. AddObservations gives the Excel,
' ODS and shape tests the same two observations. The two de-DE tests put the saved thread culture
' back on their last line.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: import/export formats the main menu offers, run through clsExport/clsImport as the menu runs them.</summary>
Public Class Part005FormatsTests

    ''' <summary>
    ''' The database name takes eight hex characters of a new GUID, so no two tests share data. The
    ''' connection string comes back through Cs so that tests can query tables without going through
    ''' the application.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_fmt_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' The new database is created over the server connection, because a database cannot be
            ' created from inside itself. Its name is concatenated because PostgreSQL does not
            ' accept parameters for identifiers.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS keeps this harmless when the template already has the table. The table
            ' is in place before the application connects below.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The "Provider=NPGSQL;" prefix selects the PostgreSQL provider, and ErrorMsg receives any
        ' connect failure. The next line asserts it stayed empty, and UpdateDataBase then brings
        ' the schema up, with its message as the assertion text.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The GUID is passed as a Guid parameter, so Npgsql sends it as a uuid rather than as
            ' text.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
            End Using
        End Using
        App.TestLauf = True
        ' The application gets a form as its main window, so code that reads App.System.MainWindow
        ' has one.
        App.System.MainWindow = New Form
        Return App
    End Function

    ''' <summary>Two stored observations of species 2001, added to the export's selection.</summary>
    Private Shared Sub AddObservations(App As clsApplication, Exp As NORNERIO.MultiBaseCS.Interfaces.clsExport)
        For i = 1 To 2
            ' i runs 1 and 2, giving observations dated 1 and 2 May 2024.
            Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, i)}
            ' When Store fails, the assertion message lists the reasons from LastCanStoreErrors.
            ' Only a stored observation's GUID_Daten is added to the selection.
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            Exp.Observations.Add(B.GUID_Daten)
        Next
    End Sub

    ' Job: menu Export > Excel-Datei: two observations go to an .xlsx sheet (field list as ShowAssistent builds it);
    ' the sheet holds a header row and one row per observation, a cell under each header, with its species ID.
    <Fact>
    Public Sub ExcelExport_TwoObservations_BecomeSheetRows()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' EPSG 4326 sets WGS84 as the coordinate system of the output. With no result message box,
        ' the export runs without waiting on a dialog.
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Excel_Beobachtungen, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddObservations(App, Exp)
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.Excel, .UseForAllGUIDs = True}
        ' Init fills the list with the Excel field set before the list is handed to the export.
        List.Init()
        Exp.Properties_Export_Excel_Beobachtungen.ShapeFieldList = List
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "beob_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT Flag_Commit FROM tblExporte", c)
            c.Open()
            Assert.True(Convert.ToBoolean(cmd.ExecuteScalar)) ' the dispatcher's WorkDone commits the export record
        End Using
        Using Doc = DocumentFormat.OpenXml.Packaging.SpreadsheetDocument.Open(Exp.FileName, False)
            Dim Sheet = Doc.WorkbookPart.WorksheetParts.First.Worksheet
            Dim Rows = Sheet.Descendants(Of DocumentFormat.OpenXml.Spreadsheet.Row).ToList
            ' Three rows are the header plus one row for each of the two observations.
            Assert.Equal(3, Rows.Count)
            Dim Header = Rows(0).Elements(Of DocumentFormat.OpenXml.Spreadsheet.Cell).Select(Function(c) c.InnerText).ToList
            ' FindIndex yields -1 when no header reads "ID_Art". The assertion then prints all
            ' headers.
            Dim Col = Header.FindIndex(Function(h) h = "ID_Art")
            Assert.True(Col >= 0, String.Join(",", Header))
            For Each r In Rows.Skip(1) ' one cell per header column, so values stay under their headers
                Assert.Equal(Header.Count, r.Elements(Of DocumentFormat.OpenXml.Spreadsheet.Cell).Count)
                ' ElementAt(Col) can rely on the header position because the line above checked
                ' that the row has one cell per header.
                Assert.Equal("2001", r.Elements(Of DocumentFormat.OpenXml.Spreadsheet.Cell).ElementAt(Col).InnerText)
            Next
        End Using
        IO.File.Delete(Exp.FileName)
    End Sub

    ' Job: Excel import of observations: the sheet the Excel export writes (with Datum and coordinates) is read
    ' back by clsImport as type Excel_Beobachtungen after the observations were deleted; both come back.
    <Fact>
    Public Sub ExcelImport_ExportedSheet_AddsObservations()
        Dim Kultur = Threading.Thread.CurrentThread.CurrentCulture
        ' With de-DE, decimals and dates are written and parsed as the program does. Kultur keeps
        ' the previous culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE") ' the program's locale
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Excel_Beobachtungen, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddObservations(App, Exp)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Both observations get the same WGS84 coordinates, which the count below checks after
            ' the round trip.
            Using cmd As New NpgsqlCommand("UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.Excel, .UseForAllGUIDs = True}
        List.Init()
        ' Datum is made visible so the sheet carries the date the import needs to fill Jahr and
        ' Monat.
        For i = 0 To List.Count - 1 : If List.Item(i).FieldName = "Datum" Then List.Item(i).IsVisible = True
        Next
        Exp.Properties_Export_Excel_Beobachtungen.ShapeFieldList = List
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "beob_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Both observation tables are emptied, so the count below can only see rows the import
            ' adds.
            Using cmd As New NpgsqlCommand("DELETE FROM tblDatenZusatz; DELETE FROM tblDaten", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Imp As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = clsEnums.eImportTypes.Excel_Beobachtungen, .FileName = Exp.FileName, .ShowProgress = False}
        ' "Beobachtungen" is the sheet name the importer reads, the same sheet name the ODS test
        ' reads back.
        Imp.Properties_Import_Excel_Beobachtungen.DataTable = "Beobachtungen"
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Imp.StartImport())
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' A count of 2 shows that both rows came back with year 2024, month 5 and the
            ' coordinates 13.4 and 52.5.
            Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblDaten WHERE ID_Art = 2001 AND Jahr = 2024 AND Monat = 5 AND xWGS84 = 13.4 AND yWGS84 = 52.5", c)
                Assert.Equal(2L, CLng(cmd.ExecuteScalar()))
            End Using
        End Using
        IO.File.Delete(Exp.FileName)
        Threading.Thread.CurrentThread.CurrentCulture = Kultur
    End Sub

    ' Job: menu Export > Shape, transponierte Liste: two observations at one place become one point of a
    ' shapefile (field list and years as the wizard sets them).
    <Fact>
    Public Sub ShapeTransponiert_Observations_BecomePoints()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Shape_Orte_Transponiert, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddObservations(App, Exp)
        Dim O As New clsOrt(App, "", False) With {.Ortsbezeichnung = "Teich"}
        ' The polygon is a 0.01 degree square from 10/50 to 10.01/50.01. Its centre,
        ' 10.005/50.005, is the point checked below.
        O.SetNewGeometry(New NetTopologySuite.IO.WKTReader().Read("POLYGON((10 50, 10.01 50, 10.01 50.01, 10 50.01, 10 50))"), 4326)
        Assert.True(O.Store())
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Both observations are tied to this one place, so the transposed list has one place
            ' and yields one feature.
            Using cmd As New NpgsqlCommand("UPDATE tblDaten SET GUID_Ort = @o", c)
                cmd.Parameters.AddWithValue("o", Guid.Parse(O.GUID_Ort.ToString)) : cmd.ExecuteNonQuery()
            End Using
        End Using
        ' IsInsertOrtsDetails brings in the place fields, among them the Ortsname checked below.
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.TransponierteOrte, .IsInsertOrtsDetails = True, .IsInsertDetails = True, .UseForAllGUIDs = True}
        List.Init()
        With Exp.Properties_Export_Shape_Orte_Transponiert
            ' The year range 2024 to 2024 covers both observation dates.
            .ShapeFieldList = List : .JahrVon = 2024 : .JahrBis = 2024
        End With
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "shpt_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        ' A shapefile is written as several files side by side, so it gets its own folder, which
        ' the recursive delete removes whole.
        Exp.FileName = IO.Path.Combine(Dir, "orte.shp")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Shape = DotSpatial.Data.FeatureSet.Open(Exp.FileName)
        Assert.Equal(1, Shape.Features.Count)
        Assert.Equal("Teich", Convert.ToString(Shape.Features(0).DataRow("Ortsname")))
        ' Rounding to three digits lets the centre match despite floating point and coordinate
        ' conversion.
        Assert.Equal((10.005, 50.005), (Math.Round(Shape.Features(0).Geometry.Coordinate.X, 3), Math.Round(Shape.Features(0).Geometry.Coordinate.Y, 3)))
        IO.Directory.Delete(Dir, True)
    End Sub

    ' Job: menu Export > Excel-Datei as .ods: the value of a field whose column header differs from its field name
    ' (Art_Deutsch under "Artbezeichnung_deutsch") is written under that header.
    <Fact>
    Public Sub OdsExport_FieldWithCaption_ValueUnderItsHeader()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.Excel_Beobachtungen, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        AddObservations(App, Exp)
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.Excel, .UseForAllGUIDs = True}
        List.Init()
        Exp.Properties_Export_Excel_Beobachtungen.ShapeFieldList = List
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "beob_" & Guid.NewGuid.ToString("N") & ".ods")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Header As String = ""
        ' Header becomes the column caption of Art_Deutsch. The assertion below makes sure it
        ' differs from the field name, so the test really looks the value up by caption.
        For i = 0 To List.Count - 1 : If List.Item(i).FieldName = "Art_Deutsch" Then Header = List.Item(i).ExcelFieldName
        Next
        Assert.NotEqual("Art_Deutsch", Header)
        Dim Ods As New NORNERIO.Standard.Controls.clsODS
        Dim Sheet = Ods.ODSToDataTable(Exp.FileName, "Beobachtungen")
        ' The file is deleted once it is read into Sheet, so the assertions below work only on the
        ' DataTable.
        IO.File.Delete(Exp.FileName)
        Assert.Equal(2, Sheet.Rows.Count)
        For Each r As DataRow In Sheet.Rows
            ' "Amsel" is the German name of species 2001 stored in NewSession.
            Assert.Equal("Amsel", r(Header).ToString)
        Next
    End Sub

    ' Job: menu Export > Darwin Core: a place name with a lone line feed stays on its record's line of
    ' occurrence.txt (header plus one record).
    <Fact>
    Public Sub DarwinCoreExport_PlaceNameWithLineFeed_StaysOneRecord()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1)}
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The line feed is written straight into tblDaten, past any checks in Store, so the
            ' export meets the raw character.
            Using cmd As New NpgsqlCommand("UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5, Ortsbezeichnung = @o", c)
                cmd.Parameters.AddWithValue("o", "Am" & vbLf & "Teich") : cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "dwclf_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_DarwinCore(App) With {.FileName = IO.Path.Combine(Dir, "dwc.zip"), .ShowProgress = False, .Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_DarwinCore_Properties With {.MetaData_Titel = "Test", .MetaData_Nachname = "Muster"}}
        Export.Observations.Add(B.GUID_Daten)
        ' AndAlso means DoExport runs only after StartExport succeeded.
        Assert.True(Export.StartExport() AndAlso Export.DoExport())
        Dim Occurrence As String
        Using Zip = IO.Compression.ZipFile.OpenRead(Export.FileName)
            Using r As New IO.StreamReader(Zip.GetEntry("occurrence.txt").Open())
                Occurrence = r.ReadToEnd()
            End Using
        End Using
        IO.Directory.Delete(Dir, True)
        ' Lines are split on both CRLF and LF. A raw LF left in the place name would split the
        ' record and give three lines instead of two.
        Dim Lines = Occurrence.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(2, Lines.Length)
        ' "AmTeich" between tabs shows the line feed was removed with nothing put in its place,
        ' and that the name stays one field.
        Assert.Contains(vbTab & "AmTeich" & vbTab, Lines(1))
    End Sub

    ' Job: Excel import of places (sheet "MultiBaseCS-Fundorte") under the German locale: a height written with a
    ' decimal comma, "312,4", is stored as 312 m, not read with the dot as thousands separator (3124).
    <Fact>
    Public Sub ExcelOrteImport_HeightWithDecimalComma_StoredAsWholeMetres()
        Dim Kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE") ' the program's locale
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' Place rows imported without a tolerance take tolerance 1, so the table must contain it.
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("INSERT INTO tblToleranz (ID_Toleranz, Toleranz) VALUES (1, 'genau')", c)
            c.Open() : cmd.ExecuteNonQuery() ' the default tolerance of a place without one
        End Using
        Dim Dt As New DataTable("MultiBaseCS-Fundorte")
        ' All columns are strings, so the importer gets the values as text, just as a user types
        ' them.
        For Each Col In {"Ortsbezeichnung", "X", "Y", "EPSG", "Hoehe"} : Dt.Columns.Add(Col, GetType(String)) : Next
        Dt.Rows.Add("Teich", "13,4", "52,5", "4326", "312,4")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "orte_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Dt, Datei, "MultiBaseCS-Fundorte"))
        Dim Imp As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = clsEnums.eImportTypes.Excel_Orte, .FileName = Datei, .ShowProgress = False}
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Imp.StartImport())
        Using c As New NpgsqlConnection(Cs), cmd As New NpgsqlCommand("SELECT Hoehe FROM tblGeometrie WHERE Ortsbezeichnung = 'Teich'", c)
            c.Open()
            ' "312,4" read as 312.4 is stored as 312. Reading the comma as a thousands separator
            ' would have given 3124.
            Assert.Equal(312, Convert.ToInt32(cmd.ExecuteScalar()))
        End Using
        IO.File.Delete(Datei)
        Threading.Thread.CurrentThread.CurrentCulture = Kultur
    End Sub

End Class
