' Runs the ornitho.de import and export through the same dispatcher classes the menus use, against
' a local HTTP server or a saved sightings file. NewSession builds a fresh database from the
' template, upgrades it, sets a user and adds one bird species and one observer whose GUID the
' caller chooses. Exec runs single SQL statements against that database. The round-trip test
' exports from one session and imports into a second, checking that the row arrives with the same
' GUIDs and values. The file tests check how an observer unknown to the database is created from
' the file's name and code.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql
Imports OrnithoServiceStandIn

''' <summary>Part 005: the ornitho.de import and export (clsImport/clsExport as the menu runs them) against the local stand-in (stubs/OrnithoService).</summary>
Public Class Part005OrnithoTests

    ''' <summary>A new MultiBaseCS database with the bird Ciconia ciconia (3001), a logged-in user and the observer "Storch, Stefan".</summary>
    Private Shared Function NewSession(ByRef Cs As String, GUID_Beobachter As String) As clsApplication
        Dim Name = "mbcs_ornitho_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Exec(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.TestLauf = True
        App.System.MainWindow = New Form
        ' A fresh braced GUID is set as the session user's ID.
        App.User.GUID_User = Guid.NewGuid.ToString("B")
        Exec(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (3001, '" & Guid.NewGuid.ToString & "', '4.0.0.3001', 'Ciconia ciconia', 'Weißstorch', 4)")
        ' Flag_Deleted 0 and Flag_Visible 1 make the observer an ordinary visible entry; both
        ' round-trip sessions get it under the same GUID.
        Exec(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES ('" & Guid.Parse(GUID_Beobachter).ToString & "', 1, 'Storch, Stefan', 0, 1)")
        Return App
    End Function

    ''' <summary>
    ''' Opens its own connection for each statement, so each statement commits by itself, outside
    ''' any transaction the application holds.
    ''' </summary>
    Private Shared Sub Exec(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ' Job: a stork observation goes to ornitho.de (local stand-in) through the export menu's dispatcher and comes back
    ' through the import menu's dispatcher into another database.
    <Fact>
    Public Sub OrnithoExport_ThenImport_BringsObservationIntoOtherDatabase()
        ' The server knows one account with ID 42 and a short code; the exported sighting has to
        ' carry that ID as its observer id.
        Dim Accounts As New Dictionary(Of String, OrnithoServer.Account) From {{"os@example.org", New OrnithoServer.Account With {.Password = "geheim", .ID = 42, .Name = "Stefan Storch", .Code = "sst"}}}
        ' Port 8095, with a species table in which server species 128 carries the stork's names.
        Using Srv As New OrnithoServer(8095, Accounts, New Dictionary(Of Integer, String()) From {{128, {"Ciconia ciconia", "Weißstorch"}}})
            Srv.Start()
            ' Braced upper-case text; both sessions store the observer under the parsed GUID, so
            ' this form does not affect the comparison at the end.
            Dim GB = Guid.NewGuid.ToString("B").ToUpper
            Dim CsA As String = "", CsB As String = ""
            Dim AppA = NewSession(CsA, GB)
            ' Links local species 3001 to server species 128 for subsystem 8, the ID the server's
            ' species table knows.
            Exec(CsA, "INSERT INTO tblArtenIDMapping (ID_ArtenIDMapping, ID_Art, ID_SubSystem, SubSystem, ID_Art_SubSystem) VALUES (1, 3001, 8, 'Ornitho', 128)")
            Dim B As New clsBeobachtung(AppA) With {.ID_Art = 3001, .Datum = New DateTime(2024, 5, 1), .AnzahlMin = 2, .GUID_Beobachter = GB}
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            ' No WHERE clause: the only observation gets the coordinates and the place name.
            Exec(CsA, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5, Ortsbezeichnung = 'Storchennest'")

            ' as the wizard leaves them after Finish
            Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = AppA, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExportTypes.REST_Ornitho, .ShowProgress = False, .IsShowExportResultMsgBox = False}
            With Export.Properties_Export_REST_Ornitho
                .EMailAdresse = "os@example.org" : .Password = "geheim" : .GUID_Beobachter = GB
            End With
            ' AddObservation queues the GUID, as the menu path does, instead of adding it to
            ' Observations directly.
            Export.AddObservation(B.GUID_Daten)
            Assert.True(Export.StartExport())
            Assert.Empty(Export.ExportErrors)
            Dim Sent = Srv.Sightings.Single()
            ' observer.datum, id and count show the date written as yyyy-MM-dd, the account's
            ' server ID 42 and AnzahlMin 2.
            Assert.Equal({"2024-05-01", "42", "2"}, {CStr(Sent("observer")("datum")), CStr(Sent("observer")("id")), CStr(Sent("observer")("count"))})

            ' The second database gets the same observer GUID, so the imported row can refer to an
            ' observer already present there.
            Dim AppB = NewSession(CsB, GB)
            Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = AppB, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.REST_Ornitho, .ShowProgress = False, .ShowImportResultMsgBox = False}
            With Import.Properties_Import_Ornitho
                .EMailAdresse = "os@example.org" : .Password = "geheim" : .GUID_Beobachter = GB
                ' The date window spans the whole year that contains the exported observation.
                .StartDatum = New DateTime(2024, 1, 1) : .EndDatum = New DateTime(2024, 12, 31)
            End With
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
            ' A separate check of the habitat mapping, independent of the import above.
            Assert.Equal("1_6", New clsMapping_Ornitho().Get_Ornitho_Habitat_ID("Grünland überschwemmt")) ' habitat text back to its ornitho.de key
            ' Single asserts that the import created exactly one row; an equal GUID_Daten shows
            ' the import keeps the source GUID and does not make a new one.
            Dim Row = AppB.Database.GetDataset("SELECT ID_Art, Datum, Anzahl_Min, xWGS84, yWGS84, GUID_Daten, GUID_Beobachter FROM tblDaten").Tables(0).Rows.Cast(Of DataRow).Single()
            ' Coordinates are formatted with the invariant culture so that 13.4 does not become
            ' 13,4 under a German culture.
            Assert.Equal({"3001", "2024-05-01", "2", "13.4", "52.5", Guid.Parse(B.GUID_Daten).ToString, Guid.Parse(GB).ToString},
                         {CStr(Row(0)), CDate(Row(1)).ToString("yyyy-MM-dd"), CStr(Row(2)), CDbl(Row(3)).ToString(Globalization.CultureInfo.InvariantCulture), CDbl(Row(4)).ToString(Globalization.CultureInfo.InvariantCulture), Row(5).ToString, Row(6).ToString})
        End Using
    End Sub

    ' Job: a sightings file saved from ornitho.de is imported (file mode); its observer, unknown to the database, is created
    ' as "Nachname, Vorname" with the ornitho.de code as external key.
    <Fact>
    Public Sub OrnithoFileImport_CreatesObserverFromCode()
        Dim Cs As String = ""
        ' The session's observer gets an unrelated random GUID, so the file's observer has to be
        ' created.
        Dim App = NewSession(Cs, Guid.NewGuid.ToString)
        Dim G = Guid.NewGuid.ToString
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "ornitho_" & Guid.NewGuid.ToString("N") & ".json")
        ' One sighting, with the observer's name written first-name-first and code abe; this
        ' session has no species mapping row, yet the assertion below expects server species 128
        ' to arrive as local 3001.
        IO.File.WriteAllText(FileName, "{""count"":1,""sightings"":[{""observer"":{""guid"":""" & G & """,""name"":""Anna Berg"",""code"":""abe"",""datum"":""2024-06-02"",""xWGS84"":13.4,""yWGS84"":52.5,""count"":3,""id_sighting"":7},""species"":{""id"":128,""latinname"":""Ciconia ciconia"",""name"":""Weißstorch""},""place"":{""name"":""Wiese""}}]}")
        Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.XML_Ornitho, .ShowProgress = False, .ShowImportResultMsgBox = False, .FileName = FileName}
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        IO.File.Delete(FileName)
        ' The row is found through the file's guid, which shows that the sighting's guid becomes
        ' GUID_Daten; the join fetches the observer created for it.
        Dim Row = App.Database.GetDataset("SELECT d.ID_Art, d.Anzahl_Min, b.Beobachter, b.ExternalKey FROM tblDaten d INNER JOIN tblBeobachter b ON d.GUID_Beobachter = b.GUID_Beobachter WHERE d.GUID_Daten = '" & G & "'").Tables(0).Rows.Cast(Of DataRow).Single()
        ' The name is turned round to surname, first name, and the external key is the code with
        ' the ornitho. prefix.
        Assert.Equal({"3001", "3", "Berg, Anna", "ornitho.abe"}, {CStr(Row(0)), CStr(Row(1)), CStr(Row(2)), CStr(Row(3))})
    End Sub

    ' Job: a sightings file whose observer has a three-part name ("Anna Maria Berg") creates the observer as
    ' "Nachname, Vorname" with both first names, not as a blank observer.
    <Fact>
    Public Sub OrnithoFileImport_ThreePartObserverName_CreatesObserverWithBothFirstNames()
        Dim Cs As String = ""
        Dim App = NewSession(Cs, Guid.NewGuid.ToString)
        Dim G = Guid.NewGuid.ToString
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "ornitho_" & Guid.NewGuid.ToString("N") & ".json")
        ' A three-part name: the last word becomes the surname and the words before it stay
        ' together as first names, expected as Berg, Anna Maria.
        IO.File.WriteAllText(FileName, "{""count"":1,""sightings"":[{""observer"":{""guid"":""" & G & """,""name"":""Anna Maria Berg"",""code"":""amb"",""datum"":""2024-06-02"",""xWGS84"":13.4,""yWGS84"":52.5,""count"":3,""id_sighting"":8},""species"":{""id"":128,""latinname"":""Ciconia ciconia"",""name"":""Weißstorch""},""place"":{""name"":""Wiese""}}]}")
        Dim Import As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.XML_Ornitho, .ShowProgress = False, .ShowImportResultMsgBox = False, .FileName = FileName}
        Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        IO.File.Delete(FileName)
        Dim Row = App.Database.GetDataset("SELECT b.Beobachter, b.ExternalKey FROM tblDaten d INNER JOIN tblBeobachter b ON d.GUID_Beobachter = b.GUID_Beobachter WHERE d.GUID_Daten = '" & G & "'").Tables(0).Rows.Cast(Of DataRow).Single()
        Assert.Equal({"Berg, Anna Maria", "ornitho.amb"}, {CStr(Row(0)), CStr(Row(1))})
    End Sub

End Class
