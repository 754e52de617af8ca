' Exercises the portal exporters and the Werbeo importer directly through their own classes, each
' against a local HTTP server started inside a Using block. NewSession clones the template into a
' uniquely named database, upgrades it and adds a plant (2001) and a beetle (2002). AddBeetle
' stores a beetle observation, sets its coordinates and can attach a newly created observer. Each
' test sets the exporter's properties, queues observation GUIDs, calls StartExport and then
' DoExport, and checks what the server recorded and which errors the exporter collected.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 005: the REST portals (Werbeo, InSax, Coleoweb) against their local stand-ins (stubs/), on PostgreSQL sessions.</summary>
Public Class Part005RestTests

    ''' <summary>A new MultiBaseCS database, its schema created through the session's UpdateDataBase, with the plant Abies alba (2001) and the beetle Carabus auratus (2002).</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_rest_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        ' Created before the application connects; IF NOT EXISTS tolerates a template that already
        ' has the table.
        Exec(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.TestLauf = True
        App.System.MainWindow = New Form
        Exec(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, '" & Guid.NewGuid.ToString & "', '6.0.0.2001', 'Abies alba', 'Weiß-Tanne', 6)")
        Exec(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2002, '" & Guid.NewGuid.ToString & "', '5.0.0.2002', 'Carabus auratus', 'Goldlaufkäfer', 5)")
        Return App
    End Function

    ''' <summary>
    ''' One connection per statement, so each statement commits by itself, outside the application's
    ''' connection.
    ''' </summary>
    Private Shared Sub Exec(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ' Job: an observation goes to a MultiBaseCS project of the Werbeo portal (local stand-in) and, once the project is open
    ' to all, comes back from the portal into another database.
    <Fact>
    Public Sub WerbeoExport_ThenImport_BringsObservationIntoOtherDatabase()
        ' Port 8093; the server knows one account, portal 3 and two taxa, of which 77 carries the
        ' Latin name of species 2001.
        Using Srv As New WerbeoServiceStandIn.WerbeoServer(8093, New Dictionary(Of String, String) From {{"wb@example.org", "geheim"}},
                                                           New Dictionary(Of Integer, String) From {{3, "Flora"}}, New Dictionary(Of Integer, String) From {{77, "Abies alba"}, {78, "Abies grandis"}})
            Srv.Start()
            Dim CsA As String = "", CsB As String = ""
            Dim AppA = NewSession(CsA)
            Dim B As New clsBeobachtung(AppA) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1), .AnzahlMin = 3}
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            ' No WHERE clause: the single stored observation gets the coordinates and the place
            ' name.
            Exec(CsA, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5, Ortsbezeichnung = 'Tiergarten'")
            ' the MultiBaseCS project on the portal, created as the export wizard does
            Dim Rest As New clsREST_Werbeo(AppA)
            ' The returned token is passed to each later portal call below.
            Dim Token = Rest.CheckLoginData("wb@example.org", "geheim")
            Dim Survey As New clsREST_Werbeo_Survey With {.name = "MBCS Tannen"}
            ' The survey is tagged MBCS when it is created; the tag is cleared before the import
            ' below.
            Survey.AddTag("MBCS")
            ' CreateSurvey returns the ID that both the export and the import are bound to.
            Survey.id = Rest.CreateSurvey(Token, 3, Survey, "")
            Dim Export As New clsExport_REST_Werbeo(AppA) With {.ShowProgress = False, .ShowMessages = False, .Properties = New clsExport_REST_Werbeo_Properties With {
                .EMailAdresse = "wb@example.org", .Password = "geheim", .ID_Portal = 3, .ID_Survey = Survey.id, .ArtMapping = New Dictionary(Of Integer, Integer), .IsGetTaxonMapping = True}}
            Export.Observations.Add(B.GUID_Daten)
            ' StartExport runs first and DoExport second; AndAlso skips DoExport when StartExport
            ' returns False.
            Assert.True(Export.StartExport() AndAlso Export.DoExport())
            Assert.Empty(Export.ExportErrors)
            Assert.Equal(77, CInt(Srv.Occurrences.Single()("taxon")("id")))

            ' the import takes only projects without the MultiBaseCS tag
            Survey.tags.Clear()
            ' Sent again with the existing ID, CreateSurvey returns that same ID, so no second
            ' survey appears for the import.
            Assert.Equal(Survey.id, Rest.CreateSurvey(Token, 3, Survey, ""))
            Dim AppB = NewSession(CsB)
            Dim Import As New clsImport_REST_Werbeo(AppB) With {.ShowProgress = False, .ShowMessages = False, .Properties = New clsImport_REST_Werbeo_Properties With {
                .EMailAdresse = "wb@example.org", .Password = "geheim", .ID_Portal = 3, .ID_Survey = Survey.id}}
            ' This import runs inside a transaction the caller opens and commits; the row is read
            ' only after the commit.
            AppB.Database.BeginTransaction()
            Dim Log As New List(Of String)
            AddHandler Import.LogAction, Sub(m) Log.Add(m)
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
            AppB.Database.CommitTransaction()
            Dim Row = AppB.Database.GetDataset("SELECT ID_Art, Datum, Anzahl_Min, xWGS84, yWGS84, Ortsbezeichnung FROM tblDaten").Tables(0).Rows.Cast(Of DataRow).Single()
            ' Every value, the place name included, survived the round trip; invariant formatting
            ' keeps the decimal point.
            Assert.Equal({"2001", "2024-05-01", "3", "13.4", "52.5", "Tiergarten"}, {CStr(Row(0)), CDate(Row(1)).ToString("yyyy-MM-dd"), CStr(Row(2)), CDbl(Row(3)).ToString(Globalization.CultureInfo.InvariantCulture), CDbl(Row(4)).ToString(Globalization.CultureInfo.InvariantCulture), CStr(Row(5))})
        End Using
    End Sub

    ''' <summary>A beetle observation at 13.4/52.5 on 2024-05-01; with an observer when Beobachter is given.</summary>
    Private Shared Function AddBeetle(App As clsApplication, Cs As String, Beobachter As String) As String
        ' Each call stores a new observation, so several calls give several rows.
        Dim B As New clsBeobachtung(App) With {.ID_Art = 2002, .Datum = New DateTime(2024, 5, 1), .AnzahlMin = 2}
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Dim G = Guid.Parse(B.GUID_Daten).ToString
        ' Only this row is updated, so beetles stored earlier keep their own values.
        Exec(Cs, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5 WHERE GUID_Daten = '" & G & "'")
        ' An empty Beobachter leaves the observation without an observer, which the InSax test
        ' relies on for its rejection case.
        If Beobachter <> "" Then
            Dim GB = Guid.NewGuid.ToString
            ' One batch inserts the observer and links it to this observation only.
            Exec(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES ('" & GB & "', 1, '" & Beobachter & "', 0, 1); UPDATE tblDaten SET GUID_Beobachter = '" & GB & "' WHERE GUID_Daten = '" & G & "'")
        End If
        ' Returns the GUID in the text form the observation holds; callers parse it before they
        ' compare.
        Return B.GUID_Daten
    End Function

    ' Job: beetle observations are uploaded to an InSax insect portal (local stand-in); the portal keeps the complete record
    ' and its per-record answer (here: no finder) comes back as an export error.
    <Fact>
    Public Sub InSaxExport_UploadsObservations_PortalRejectionsBecomeErrors()
        ' Port 8094, also used by the other insect-portal tests; clients, accounts and taxa are
        ' registered before Start.
        Using Srv As New InsectPortalsServiceStandIn.InsectPortalsServer(8094)
            ' The client key is registered in upper case without braces, while the properties pass
            ' it in lower case with braces; the upload has to succeed anyway.
            Srv.InSaxClients("5D0C2B7A-1E4F-4C3B-9A8D-2F6E7B1C0A93") = "Insekten Sachsen"
            Srv.InSaxAccounts("is@example.org") = "geheim"
            Srv.InSaxTaxa.Add("Carabus auratus")
            Srv.Start()
            Dim Cs As String = ""
            Dim App = NewSession(Cs)
            ' One observation with an observer and one without.
            Dim WithFinder = AddBeetle(App, Cs, "Erika Muster"), WithoutFinder = AddBeetle(App, Cs, "")
            Dim Export As New clsExport_REST_InSax(App) With {.ShowProgress = False, .Properties = New clsExport_REST_InSax_Properties With {
                .EMailAdresse = "is@example.org", .Password = "geheim", .ClientID = "{5d0c2b7a-1e4f-4c3b-9a8d-2f6e7b1c0a93}", .PortalName = "Insekten Sachsen"}}
            Export.Observations.Add(WithFinder)
            Export.Observations.Add(WithoutFinder)
            ' Both records go through the run; DoExport still returns True when the portal rejects
            ' one.
            Assert.True(Export.StartExport() AndAlso Export.DoExport())
            ' The server kept only the observation that has an observer.
            Assert.Equal(Guid.Parse(WithFinder), Guid.Parse(Srv.InSaxRecords.Single()("GUID_Daten").ToString))
            Dim E = Export.ExportErrors.Single()
            ' The rejection is tied to its observation through RowKey and to the observer field
            ' through the FieldCaption Beobachter.
            Assert.Equal({Guid.Parse(WithoutFinder).ToString, "Beobachter"}, {Guid.Parse(E.RowKey).ToString, E.FieldCaption})
            ' NumWorkError counts the one rejected record.
            Assert.Equal(1, Export.NumWorkError)
        End Using
    End Sub

    ' Job: a beetle observation goes to Coleoweb (local stand-in) as one request; the portal holds it with species, place, date and count.
    <Fact>
    Public Sub ColeowebExport_SendsObservationToPortal()
        Using Srv As New InsectPortalsServiceStandIn.InsectPortalsServer(8094)
            ' The server stores the account's hex string in lower case, while the properties pass
            ' the same hex in upper case; the login has to succeed anyway.
            Srv.ColeowebAccounts("kaefer") = "5f4dcc3b5aa765d61d8327deb882cf99"
            Srv.ColeowebSpecies.Add("Carabus auratus")
            Srv.Start()
            Dim Cs As String = ""
            Dim App = NewSession(Cs)
            Dim G = AddBeetle(App, Cs, "Erika Muster")
            Dim Export As New clsExport_REST_Coleoweb(App) With {.ShowProgress = False, .Properties = New clsExport_REST_Coleoweb_Properties With {.Benutzername = "kaefer", .PasswordMD5 = "5F9706BFAF87B74CDA08AE7B830DC6D0"}}
            Export.Observations.Add(G)
            Assert.True(Export.StartExport() AndAlso Export.DoExport())
            Dim R = Srv.ColeowebRecords.Values.Single()
            ' Genus and species come from splitting the Latin name, lat is Y and lng is X, the
            ' date is written day.month.year and count is AnzahlMin.
            Assert.Equal({"Carabus", "auratus", "52.5", "13.4", "01.05.2024", "2"}, {R("genus"), R("species"), R("lat"), R("lng"), R("date1"), R("count")})
        End Using
    End Sub

    ' Job: a "no finding" record for the beetle Carabus auratus goes to InSax as the absent species with count 0.
    <Fact>
    Public Sub InSaxExport_NegativeRecord_UploadsAbsentSpeciesWithCountZero()
        Using Srv As New InsectPortalsServiceStandIn.InsectPortalsServer(8094)
            Srv.InSaxClients("5D0C2B7A-1E4F-4C3B-9A8D-2F6E7B1C0A93") = "Insekten Sachsen"
            Srv.InSaxAccounts("is@example.org") = "geheim"
            Srv.InSaxTaxa.Add("Carabus auratus")
            Srv.Start()
            Dim Cs As String = ""
            Dim App = NewSession(Cs)
            Dim G = AddBeetle(App, Cs, "Erika Muster")
            ' Adds species 10000005, the "Kein Nachweis" entry that an observation takes when it
            ' records that nothing was found.
            Exec(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (10000005, '" & Guid.NewGuid.ToString & "', '5.0.0.10000005', 'Kein Nachweis', 'Kein Nachweis', 5)")
            ' Turns the beetle observation into a negative record: ID_Art becomes 10000005 and
            ' ID_Art_Negativnachweis names 2002, the species that was not found.
            Exec(Cs, "UPDATE tblDaten SET ID_Art = 10000005, ID_Art_Negativnachweis = 2002 WHERE GUID_Daten = '" & Guid.Parse(G).ToString & "'")
            Dim Export As New clsExport_REST_InSax(App) With {.ShowProgress = False, .Properties = New clsExport_REST_InSax_Properties With {
                .EMailAdresse = "is@example.org", .Password = "geheim", .ClientID = "{5d0c2b7a-1e4f-4c3b-9a8d-2f6e7b1c0a93}", .PortalName = "Insekten Sachsen"}}
            Export.Observations.Add(G)
            Assert.True(Export.StartExport() AndAlso Export.DoExport())
            Dim R = Srv.InSaxRecords.Single()
            ' The portal record carries the absent species' ID and Latin name with count 0, not
            ' the no-finding species.
            Assert.Equal({"2002", "Carabus auratus", "0"}, {CStr(R("ID_Art")), CStr(R("Art_Wissenschaftlich")), CStr(R("Anzahl_Min"))})
        End Using
    End Sub

End Class
