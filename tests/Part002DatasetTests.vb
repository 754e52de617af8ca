' Runs the project's data classes against throwaway PostgreSQL databases. Most tests clone
' TestDb.ProjectTemplate under a random name and connect a clsApplication to it with a
' "Provider=NPGSQL;" connection string. They then bring the schema up with UpdateDataBase, seed
' rows through Sql and assert on what the class under test reads back. Each such test drops its
' database in Finally, after ClearAllPools, so pooled connections do not hold it open. The schema
' test needs no database, and the user-list test takes its session from
' Part002DataTests.NewSession.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: a MultiBaseCS database held as a dataset (clsDataBaseDataset) and opened as an import source.</summary>
Public Class Part002DatasetTests

    Private Shared Function Sql(Cs As String, Text As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Text, c) With {.CommandTimeout = 300}
                For i = 0 To Values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, Values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' Job: a database is loaded into a dataset, written as an XML file with its checksum and opened again as an import database;
    ' a changed file is refused.
    <Fact>
    Public Sub Database_AsXMLFile_IsOpenedAgainAsImportDatabase_AndRefusedWhenChanged()
        ' Eight lowercase hex digits from a fresh GUID keep the name unique across runs. The name
        ' contains only lowercase letters, digits and underscores, so it stands unquoted in CREATE
        ' and DROP DATABASE without changing case.
        Dim Name = "mbcs_dataset_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql(TestDb.ConnectionString, "CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate)
        ' Same server and credentials as TestDb.ConnectionString; only the database name is
        ' swapped for the new one.
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Dir)
        Try
            Sql(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
            Dim App As New clsApplication
            Dim ErrorMsg As String = ""
            ' The connect result is not asserted. UpdateDataBase must succeed next, and its
            ' assertion message shows whatever ErrorMsg holds.
            App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
            Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
            ' This row is the marker that must survive the round trip. ID 5 is what DMax returns
            ' later, and the text is what GetXMLString and DCount look for.
            Sql(Cs, "INSERT INTO tblHerkunft (GUID_Herkunft, ID_Herkunft, Herkunft) VALUES (@p0, 5, 'Kartierung 2024')", Guid.NewGuid)

            Dim Data As New clsDataBaseDataset(App)
            ' The dataset is filled through the session's already open connection, not through a
            ' new one built from Cs.
            Assert.True(Data.LoadConnection(App.Database.OLEDBConnection))
            Dim File = IO.Path.Combine(Dir, "export.xml")
            Assert.True(Data.WriteXML(File))
            Assert.Contains("Kartierung 2024", Data.GetXMLString())

            Dim DB As clsApplication_Database = Nothing
            Dim Loaded As clsDataBaseDataset = Nothing
            ' Loaded is Nothing before this call and is queried afterwards, so SetImportDataBase
            ' fills it from the file. DMax then gives 5, and DCount with the filter counts exactly
            ' the one seeded row.
            Assert.True(App.NetObjects.Functions.SetImportDataBase(App, File, True, DB, Loaded, False))
            Assert.Equal(5, Loaded.DMax("tblHerkunft", "ID_Herkunft"))
            Assert.Equal(1, Loaded.DCount("tblHerkunft", "Herkunft='Kartierung 2024'"))

            ' Appending one space changes the file's bytes after it was written. The second open
            ' must therefore return False, with an Info text that mentions Prüfsumme.
            IO.File.AppendAllText(File, " ")
            Dim Info As String = ""
            Assert.False(App.NetObjects.Functions.SetImportDataBase(App, File, True, DB, Loaded, False, Info))
            Assert.Contains("Prüfsumme", Info)
        Finally
            ' ClearAllPools releases idle pooled connections to the test database. WITH (FORCE)
            ' also ends any session still attached, so the DROP does not fail on open connections.
            NpgsqlConnection.ClearAllPools()
            Sql(TestDb.ConnectionString, "DROP DATABASE IF EXISTS " & Name & " WITH (FORCE)")
            ' Deletes the temporary directory recursively, the written XML file included.
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    ' Job: master data (clsMasterData) loads the species of one category from the project database.
    <Fact>
    Public Sub MasterData_Voegel_LoadsOnlyBirdSpecies()
        Dim Name = "mbcs_master_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql(TestDb.ConnectionString, "CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate)
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Try
            Sql(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
            Dim App As New clsApplication
            Dim ErrorMsg As String = ""
            App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
            Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
            ' Category 4 holds one species and category 6 another. Voegel must therefore yield
            ' only the first one, while AlleArten yields both.
            Sql(Cs, "INSERT INTO tblKategorie (ID_Kategorie, Kategorie) VALUES (4, 'Vögel'), (6, 'Pflanzen')")
            Sql(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @p0, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", Guid.NewGuid)
            Sql(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (6001, @p0, '6.0.0.6001', 'Bellis perennis', 'Gänseblümchen', 6)", Guid.NewGuid)

            ' The rows are read from Dataset right after construction, with no separate load call
            ' in between.
            Dim Birds As New clsMasterData(App, clsEnums.eMasterData.Voegel)
            Dim Rows = Birds.Dataset.Tables(0).Rows
            Assert.Equal(1, Rows.Count)
            Assert.Equal("Amsel", Rows(0)("Art_Deutsch"))
            Assert.Equal(2, New clsMasterData(App, clsEnums.eMasterData.AlleArten).Dataset.Tables(0).Rows.Count)
        Finally
            NpgsqlConnection.ClearAllPools()
            Sql(TestDb.ConnectionString, "DROP DATABASE IF EXISTS " & Name & " WITH (FORCE)")
        End Try
    End Sub

    ' Job: the state assignment of records (clsDatenRegionen, data maintenance) runs only on Access, Oracle and MySQL:
    ' a PostgreSQL project database is refused with an error message.
    <Fact>
    Public Sub DatenRegionen_OnPostgreSQL_IsRefused()
        Dim Name = "mbcs_regionen_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql(TestDb.ConnectionString, "CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate)
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Try
            Sql(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
            Dim App As New clsApplication
            Dim ErrorMsg As String = ""
            App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
            ' Unlike the other database tests, this one never calls UpdateDataBase before
            ' CalculateDatenRegionen runs.
            Dim Regionen As New clsDatenRegionen(App) With {.Modus = clsDatenRegionen.eModus.Bundesland}
            Dim Errors As New List(Of String)
            ' The lambda collects every LogError text, so the assertions below check both the
            ' False result and the exact set of messages raised.
            AddHandler Regionen.LogError, Sub(Text) Errors.Add(Text)
            Assert.False(Regionen.CalculateDatenRegionen())
            ' The array and the list are compared element by element, so an extra message or a
            ' different wording fails the test.
            Assert.Equal({"Das DBMS wird nicht unterstützt."}, Errors)
        Finally
            NpgsqlConnection.ClearAllPools()
            Sql(TestDb.ConnectionString, "DROP DATABASE IF EXISTS " & Name & " WITH (FORCE)")
        End Try
    End Sub

    ' Job: a survey (clsAufnahme, tblAufnahme) is stored and read again by its GUID.
    <Fact>
    Public Sub Aufnahme_IsStoredAndLoadedAgain()
        Dim Name = "mbcs_aufnahme_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql(TestDb.ConnectionString, "CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate)
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Try
            Sql(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
            Dim App As New clsApplication
            Dim ErrorMsg As String = ""
            App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
            Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)

            ' GUID_Ort is a new GUID that no seeded row refers to. If Store returns False, the
            ' assertion message joins LastCanStoreErrors.
            Dim Survey As New clsAufnahme(App) With {.GUID_Ort = Guid.NewGuid.ToString, .Datum = New Date(2024, 5, 17), .Bemerkung = "Teich am Waldrand"}
            Assert.True(Survey.Store(), String.Join("; ", Survey.LastCanStoreErrors))
            ' Uses the GUID that Survey holds after Store, so the row is read back from the
            ' database rather than from the object in memory.
            Dim Loaded As New clsAufnahme(App, Survey.GUID_Aufnahme)
            Assert.Equal("Teich am Waldrand", Loaded.Bemerkung)
            ' Only the date part is compared, so any time part in the loaded value is ignored.
            ' Datum is nullable, and .Value throws if nothing was loaded.
            Assert.Equal(New Date(2024, 5, 17), Loaded.Datum.Value.Date)
        Finally
            NpgsqlConnection.ClearAllPools()
            Sql(TestDb.ConnectionString, "DROP DATABASE IF EXISTS " & Name & " WITH (FORCE)")
        End Try
    End Sub

    ' Job: the SQL filter editor's schema (clsSqlFilterSchema) lists a table with its SQL columns and captions.
    <Fact>
    Public Sub SqlFilterSchema_ListsSpeciesTableWithColumns()
        ' Only an enum value is passed, with no session or connection.
        Dim Schema = clsSqlFilterSchema.Erzeugen(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArten)
        ' Assert.Single fails if Tabellen holds zero or several tables for the single requested
        ' table.
        Dim Table = Assert.Single(Schema.Tabellen)
        Assert.Equal("tblArten", Table.Name)
        Assert.Contains(Table.Spalten, Function(c) c.Name = "Art_Deutsch")
    End Sub

    ' Job: the master data list of users shows a user's own export right when the user's stored group is none of
    ' the four groups (here 0): the row took over the group of the user listed before it (the administrator, whose
    ' group grants export), so it showed the administrator's right.
    <Fact>
    Public Sub MasterData_User_UnknownGroupShowsOwnRights()
        Dim App = Part002DataTests.NewSession()
        App.User.CreateAdmin(False)
        ' Benutzerverwaltung_0 with Export False is the stored group outside the four groups. Its
        ' row must show False, while the Admin row created just before shows True.
        Dim U As New clsUser(App) With {.Login = "berg", .UserName = "berg", .UserGroup = clsEnums.eUserGroup.Benutzerverwaltung_0, .Export = False}
        Dim ErrorText As String = ""
        Assert.True(U.Store(ErrorText), ErrorText)
        ' Rows are picked by Login rather than by position, so the checks hold whatever order the
        ' list returns.
        Dim Rows = New clsMasterData(App, clsEnums.eMasterData.User).Dataset.Tables(0).Rows.Cast(Of DataRow).ToList
        Assert.True(CBool(Rows.Single(Function(r) r("Login").ToString = "Admin")("Export")))
        Assert.False(CBool(Rows.Single(Function(r) r("Login").ToString = "berg")("Export")))
    End Sub
End Class
