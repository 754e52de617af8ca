' Runs the observation exporters end to end, each test against its own PostgreSQL database.
' NewSession clones the project template into a uniquely named database, upgrades its schema
' through the application and adds one species. NewExport stores two observations of that species,
' queues their GUIDs and moves every stored row to 13.4/52.5. Each test then sets the
' format-specific export properties, runs StartExport and reads the written file, or what the
' local server received, to check counts, coordinates and field values. NewSession must run first,
' because NewExport stores through that session and updates through the connection string it
' returned.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: observation exports (KML/GML/GPX/XML, MBFiles) run through clsExport as the menus run them.</summary>
Public Class Part005ObservationExportTests

    ''' <summary>
    ''' Returns the connected application, and hands back the new database's connection string
    ''' through the ByRef parameter so that later raw SQL hits the same database the application
    ''' uses. Eight hex characters of a fresh GUID keep repeated or parallel runs from colliding on
    ''' the database name.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_h2obs_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' CREATE DATABASE cannot take parameters, so the name is concatenated; it consists
            ' only of a fixed prefix and hex digits.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Keeps the server and credentials of the maintenance connection and swaps only the
        ' database.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Created before the application connects; IF NOT EXISTS lets this succeed whether or
            ' not the template already holds the table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The application's connection string puts a Provider prefix ahead of the Npgsql string;
        ' any connection error is written into ErrorMsg, which must stay empty.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        ' UpdateDataBase brings the cloned schema to the application's version; tblArten must
        ' exist before the species insert below runs.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Species 2001 is the one every observation stored in NewExport refers to; passing the
            ' GUID as a parameter lets Npgsql bind it as a uuid.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
            End Using
        End Using
        App.TestLauf = True
        App.System.MainWindow = New Form
        Return App
    End Function

    ''' <summary>A new export of the type with no dialogs; two stored observations at 13.4/52.5 in its selection.</summary>
    Private Shared Function NewExport(App As clsApplication, Cs As String, Type As clsEnums.eExportTypes) As NORNERIO.MultiBaseCS.Interfaces.clsExport
        ' EPSG 4326 requests WGS84 longitude/latitude output, the same system as the xWGS84/yWGS84
        ' columns set below; with both IsShow flags off, StartExport is not asked to open a result
        ' box or a log form.
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = Type, .ShowProgress = False, .EPSG = 4326,
            .IsShowExportResultMsgBox = False, .IsShowExportLogsForm = False}
        ' Two observations on different days let the tests tell one output item per row apart from
        ' a single merged item; if Store fails, its LastCanStoreErrors become the assertion
        ' message.
        For i = 1 To 2
            Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, i)}
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            ' Only the GUIDs go into the selection; the objects themselves are not handed to the
            ' export.
            Exp.Observations.Add(B.GUID_Daten)
        Next
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' There is no WHERE clause, so every row in tblDaten gets X = 13.4 and Y = 52.5; here
            ' the table holds only the two observations just stored, and this runs after both
            ' exist.
            Using cmd As New NpgsqlCommand("UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Return Exp
    End Function

    ' Job: menu Export > KML: two observations become two KML placemarks at their coordinates (field list as
    ' ShowAssistent builds it for KML/GML/GPX).
    <Fact>
    Public Sub KmlExport_TwoObservations_BecomePlacemarks()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        ' KML is a variant of the XML observation export type; Export_Type below picks the
        ' variant.
        Dim Exp = NewExport(App, Cs, clsEnums.eExportTypes.XML_Beobachtungen)
        Exp.Properties_Export_XML_Beobachtungen.Export_Type = clsEnums.eExport_XML_Beobachtungen_Type.KML
        ' Init has to run before the list is assigned, so the export receives an already filled
        ' field list of the KML/GML/GPX kind.
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.KML_GML_GPX, .UseForAllGUIDs = True}
        List.Init()
        Exp.Properties_Export_XML_Beobachtungen.ShapeFieldList = List
        ' A GUID-based name in the temp folder keeps runs apart; the file is deleted only when
        ' every assertion before the delete has passed.
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "beob_" & Guid.NewGuid.ToString("N") & ".kml")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Doc = XDocument.Load(Exp.FileName)
        ' Matching on LocalName ignores the KML namespace, so the check holds whichever namespace
        ' URI the writer uses.
        Dim Marks = Doc.Descendants().Where(Function(e) e.Name.LocalName = "Placemark").ToList
        Assert.Equal(2, Marks.Count)
        Dim Coords = Marks(0).Descendants().First(Function(e) e.Name.LocalName = "coordinates").Value
        ' KML coordinates are written longitude first, so a leading 13.4,52.5 shows that X went
        ' first; StartsWith leaves room for an altitude part after it.
        Assert.StartsWith("13.4,52.5", Coords.Trim)
        IO.File.Delete(Exp.FileName)
    End Sub

    ' Fault: GPX waypoints and bounds took lat from X and lon from Y (the observations at 13.4 E / 52.5 N
    ' landed at 13.4 N / 52.5 E).
    <Fact>
    Public Sub GpxExport_Waypoint_HasLatFromY()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp = NewExport(App, Cs, clsEnums.eExportTypes.XML_Beobachtungen)
        Exp.Properties_Export_XML_Beobachtungen.Export_Type = clsEnums.eExport_XML_Beobachtungen_Type.GPX
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.KML_GML_GPX, .UseForAllGUIDs = True}
        List.Init()
        Exp.Properties_Export_XML_Beobachtungen.ShapeFieldList = List
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "beob_" & Guid.NewGuid.ToString("N") & ".gpx")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        Dim Doc = XDocument.Load(Exp.FileName)
        ' GPX carries each position as lat and lon attributes on wpt; with X = 13.4 and Y = 52.5,
        ' lat has to read 52.5 and lon 13.4.
        Dim Wpts = Doc.Descendants().Where(Function(e) e.Name.LocalName = "wpt").ToList
        Assert.Equal(2, Wpts.Count)
        Assert.Equal(("52.5", "13.4"), (Wpts(0).Attribute("lat").Value, Wpts(0).Attribute("lon").Value))
        ' Both observations sit at the same point, so the bounds collapse onto it: minlat 52.5 and
        ' minlon 13.4.
        Dim Bounds = Doc.Descendants().First(Function(e) e.Name.LocalName = "bounds")
        Assert.Equal(("52.5", "13.4"), (Bounds.Attribute("minlat").Value, Bounds.Attribute("minlon").Value))
        IO.File.Delete(Exp.FileName)
    End Sub

    ' Job: menu Export > Webservice, Batlas (local stand-in): a bat count at a named place with TK25 goes up as one
    ' count with its site; a bird observation in the same selection is refused as no bat.
    <Fact>
    Public Sub BatlasExport_BatCount_ArrivesWithSite()
        ' A local HTTP server on port 8097 that knows the single account in the dictionary;
        ' leaving the Using block disposes it even when an assertion fails.
        Using Srv As New BatlasServiceStandIn.BatlasServer(8097, New Dictionary(Of String, String) From {{"fm", "geheim"}})
            Srv.Start()
            Dim Cs As String = ""
            Dim App = NewSession(Cs)
            ' NewExport seeds two observations of the bird species 2001; below, only the first is
            ' switched to species 2002 and the other keeps the bird.
            Dim Exp = NewExport(App, Cs, clsEnums.eExportTypes.REST_Batlas)
            ' The place is stored first so that its GUID exists before observations are linked to
            ' it.
            Dim O As New clsOrt(App, "", False) With {.Ortsbezeichnung = "Kirchturm"}
            Assert.True(O.Store())
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' One batch: it adds species 2002 with an ID_Gruppe value, gives every geometry
                ' row coordinates and sheet 3446, links every observation to the place with count
                ' 12, then changes only observation @d to species 2002.
                Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Gruppe) VALUES (2002, @g, '9.0.0.2002', 'Myotis myotis', 'Großes Mausohr', 4, 69);" &
                                               "UPDATE tblGeometrie SET xWGS84 = 13.4, yWGS84 = 52.5, MTB = 3446;" &
                                               "UPDATE tblDaten SET GUID_Ort = @o, Anzahl_Min = 12; UPDATE tblDaten SET ID_Art = 2002 WHERE GUID_Daten = @d", c)
                    ' Guid.Parse over ToString turns whatever GUID text the objects hold into a
                    ' Guid, so Npgsql binds a uuid.
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("o", Guid.Parse(O.GUID_Ort.ToString))
                    ' The first GUID added to the selection becomes the bat; the second stays the
                    ' bird that should be refused.
                    cmd.Parameters.AddWithValue("d", Guid.Parse(Exp.Observations(0).ToString)) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Exp.Properties_Export_REST_Batlas.Username = "fm" : Exp.Properties_Export_REST_Batlas.Password = "geheim"
            ' StartExport returns True even though one observation is refused; the refusal is
            ' collected in ExportErrors instead of failing the run.
            Assert.True(Exp.StartExport())
            ' Assert.Single demands exactly one count on the server, which shows the bird was not
            ' sent.
            Dim Count = Assert.Single(Srv.Counts.Values)
            Assert.Equal(("Myotis myotis", 12), (CStr(Count("species")), CInt(Count("count"))))
            ' The count points to its site through site_uid; finding that key in Sites shows the
            ' site was sent too, with the place name, sheet 3446 and X = 13.4.
            Dim Site = Srv.Sites(CStr(Count("site_uid")))
            Assert.Equal(("Kirchturm", 3446, 13.4), (CStr(Site("name")), CInt(Site("tk25")), CDbl(Site("coordx"))))
            ' The refusal text is compared exactly, so changing that German message breaks this
            ' check.
            Assert.Contains(Exp.ExportErrors, Function(e) e.ErrorMsg = "Beobachtung ist keine Fledermaus.")
        End Using
    End Sub

    ' Job: menu Export > Webservice, Batlas (local stand-in): a bat with forearm and fifth finger length goes up with both
    ' measures in its individual's meta (they were written as two objects in a row, no valid JSON, and the upload failed).
    <Fact>
    Public Sub BatlasExport_TwoMeasures_ArriveInIndividualMeta()
        Using Srv As New BatlasServiceStandIn.BatlasServer(8097, New Dictionary(Of String, String) From {{"fm", "geheim"}})
            Srv.Start()
            Dim Cs As String = ""
            Dim App = NewSession(Cs)
            Dim Exp = NewExport(App, Cs, clsEnums.eExportTypes.REST_Batlas)
            Dim O As New clsOrt(App, "", False) With {.Ortsbezeichnung = "Kirchturm"}
            Assert.True(O.Store())
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                ' Same setup as the single-count test, but with count 1, and the forearm and
                ' fifth-finger lengths are set only on the bat observation.
                Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_Gruppe) VALUES (2002, @g, '9.0.0.2002', 'Myotis myotis', 'Großes Mausohr', 4, 69);" &
                                               "UPDATE tblGeometrie SET xWGS84 = 13.4, yWGS84 = 52.5, MTB = 3446;" &
                                               "UPDATE tblDaten SET GUID_Ort = @o, Anzahl_Min = 1; UPDATE tblDaten SET ID_Art = 2002, LenUnterarm = 58.5, Len5Finger = 72 WHERE GUID_Daten = @d", c)
                    cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.Parameters.AddWithValue("o", Guid.Parse(O.GUID_Ort.ToString))
                    cmd.Parameters.AddWithValue("d", Guid.Parse(Exp.Observations(0).ToString)) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Exp.Properties_Export_REST_Batlas.Username = "fm" : Exp.Properties_Export_REST_Batlas.Password = "geheim"
            Assert.True(Exp.StartExport())
            Dim Count = Assert.Single(Srv.Counts.Values)
            ' The count's individual is a nested dictionary whose meta dictionary holds the
            ' measures under their column names; the casts throw if the server parsed them into
            ' another shape.
            Dim Meta = CType(CType(Count("individual"), Dictionary(Of String, Object))("meta"), Dictionary(Of String, Object))
            ' Val always reads a period as the decimal point, so 58.5 compares the same under any
            ' culture; 72 is compared as 72.0 in the Double tuple.
            Assert.Equal((58.5, 72.0), (Val(CStr(Meta("LenUnterarm"))), Val(CStr(Meta("Len5Finger")))))
        End Using
    End Sub

    ' Job: places page > export files (MBFiles, places and areas, with timeline entries, as ctlOrteUndGebiete
    ' starts it): a file linked to a timeline entry of the place goes into the .mbfilesx archive with its list.
    ' Also fault: a file loaded from PostgreSQL kept its GUID in the database's text form, so its stored copy was not found.
    <Fact>
    Public Sub MBFilesExport_PlaceTimelineFile_IsPacked()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "mbf_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        ' The picture path points into the temp folder, so the file's internal copy and the
        ' archive both end up there and are removed together at the end.
        App.Parameter.PicturePath.ParameterValue = Dir
        Dim O As New clsOrt(App, "", False) With {.Ortsbezeichnung = "Teich"}
        Assert.True(O.Store())
        ' The file is linked to this timeline entry of the place, not to the place itself, so the
        ' export has to go from place to timeline entry to file.
        Dim TimeLine = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrieTimeLine (GUID_GeometrieTimeLine, GUID_Ort, Beschreibung) VALUES (@t, @o, 'Mahd')", c)
                cmd.Parameters.AddWithValue("t", TimeLine) : cmd.Parameters.AddWithValue("o", Guid.Parse(O.GUID_Ort.ToString)) : cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Storing the file gives it the GUID that later names its entry in the archive.
        Dim F As New clsFile(App) With {.FileName = "plan.pdf", .FileExtension = ".pdf"}
        Assert.True(F.Store())
        F.FileMapping.ParentsAdd(TimeLine.ToString)
        ' Store writes the parent link added just before it.
        F.FileMapping.Store()
        ' The content does not matter; the export only needs a file at FilePathIntern to pack.
        IO.File.WriteAllText(F.FilePathIntern, "PDF")
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.MBFiles, .ShowProgress = False,
            .IsShowExportResultMsgBox = False, .IsShowExportLogsForm = False}
        Exp.Properties_Export_MBFiles.ExportType = NORNERIO.MultiBaseCS.Interfaces.clsExport_MBFiles_Properties.eExportType.OrteUndGebiete
        ' The place is the parent handed to the export, not the timeline entry, matching the
        ' OrteUndGebiete mode set above.
        Exp.AddParent(O.GUID_Ort)
        Exp.FileName = IO.Path.Combine(Dir, "orte.mbfilesx")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        ' The archive is opened as a zip: the packed file is named GUID plus extension, and
        ' mbfiles.dat must begin with a GUID|name| line for it.
        Using Zip As New ICSharpCode.SharpZipLib.Zip.ZipFile(Exp.FileName)
            ' F.GUID_File is used in the text form the application holds, so entry names and list
            ' lines must use that same form.
            Assert.NotNull(Zip.GetEntry(F.GUID_File & ".pdf"))
            Using R As New IO.StreamReader(Zip.GetInputStream(Zip.GetEntry("mbfiles.dat")))
                Assert.StartsWith(F.GUID_File & "|plan.pdf|", R.ReadToEnd)
            End Using
        End Using
        ' The recursive delete removes the archive and the stored copy together; it is skipped if
        ' an assertion fails.
        IO.Directory.Delete(Dir, True)
    End Sub

    ' Fault: this version's XML field list holds LAEACellName/LAEA1CellName, which the query has only as cell codes;
    ' the XML export (menu Export > XML) stopped at the first observation and wrote nothing.
    <Fact>
    Public Sub XmlExport_CellNameFields_AreWritten()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Exp = NewExport(App, Cs, clsEnums.eExportTypes.XML_Beobachtungen)
        Exp.Properties_Export_XML_Beobachtungen.Export_Type = clsEnums.eExport_XML_Beobachtungen_Type.XML
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Puts the same cell code on both rows; the export has to produce a cell name from it.
            Using cmd As New NpgsqlCommand("UPDATE tblDaten SET LAEACellCode = 10455326", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' The XML field list with every optional group switched on, so the cell-name fields are
        ' part of the output.
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.XML, .IsInsertOrtsDetails = True, .IsInsertDetails = True, .IsInsertAnzahlen = True, .IsInsertAufnahmeDaten = True, .IsInsertAufnahmeDetails = True, .UseForAllGUIDs = True}
        List.Init()
        Exp.Properties_Export_XML_Beobachtungen.ShapeFieldList = List
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "beob_" & Guid.NewGuid.ToString("N") & ".xml")
        Dim sError As String = ""
        Assert.True(Exp.StartExport(sError), sError)
        ' Both observations have to appear as Beobachtung elements, which shows the export went
        ' past the first row.
        Dim Obs = XDocument.Load(Exp.FileName).Descendants().Where(Function(e) e.Name.LocalName = "Beobachtung").ToList
        Assert.Equal(2, Obs.Count)
        ' In the output the field is named LAEA_Cell_Name and holds a formatted name built from
        ' the stored code, not the raw number.
        Assert.Equal("10kmE455N326", Obs(0).Element("LAEA_Cell_Name").Value)
        IO.File.Delete(Exp.FileName)
    End Sub

End Class
