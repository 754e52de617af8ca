Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the data classes on a PostgreSQL session (clsApplication).</summary>
Public Class Part002DataTests

    ''' <summary>A new MultiBaseCS database, its schema created through the session's UpdateDataBase.</summary>
    Friend Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_data_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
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

    ' Job: an observation is stored and read back through clsBeobachtung.
    <Fact>
    Public Sub Observation_IsStoredAndReadBack()
        Dim App = NewSession()
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Bemerkung = "Laubfrosch am Teich"
        B.Datum = New DateTime(2024, 5, 1)
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Assert.NotEqual("", B.GUID_Daten)

        Dim Loaded As New clsBeobachtung(App, B.GUID_Daten)
        Assert.Equal(1001, Loaded.ID_Art)
        Assert.Equal("Laubfrosch am Teich", Loaded.Bemerkung)
        Assert.Equal(New DateTime(2024, 5, 1), Loaded.Datum.Value.Date)
    End Sub

    ' An observer name typed over the stored one and then taken back keeps the stored observer and adds none.
    <Fact>
    Public Sub Observation_TypedObserverTakenBack_KeepsStoredObserver()
        Dim App = NewSession()
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        B.Beobachter = "Anna Berg"
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Dim Loaded As New clsBeobachtung(App, B.GUID_Daten)
        Dim Stored = Loaded.GUID_Beobachter
        Assert.Equal("Anna Berg", Loaded.Beobachter)
        Loaded.Beobachter = "Unbekannt X"
        Loaded.Beobachter = "Anna Berg"
        Assert.True(Loaded.Store(), String.Join("; ", Loaded.LastCanStoreErrors))
        Assert.Equal(Stored, New clsBeobachtung(App, B.GUID_Daten).GUID_Beobachter)
        Assert.Equal(0, New clsBeobachter(App, "Unbekannt X", "", "").ID_Beobachter)
    End Sub

    ' Job: the observation list filtered by species counts the stored observations of that species.
    <Fact>
    Public Sub ObservationList_SpeciesFilter_CountsStoredObservation()
        Dim App = NewSession()
        For Each ID_Art In {1001, 1002}
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, ID_Kategorie) VALUES (@id, @guid, @code, @name, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
                cmd.Parameters.AddWithValue("id", ID_Art)
                cmd.Parameters.AddWithValue("guid", Guid.NewGuid)
                cmd.Parameters.AddWithValue("code", "1.0.0." & ID_Art)
                cmd.Parameters.AddWithValue("name", "Art " & ID_Art)
                cmd.ExecuteNonQuery()
            End Using
        Next
        For Each ID_Art In {1001, 1002, 1001}
            Dim B As New clsBeobachtung(App)
            B.ID_Art = ID_Art
            B.Datum = New DateTime(2024, 5, 1)
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Next

        Dim List As New clsBeobachtungenList(App)
        Assert.Equal("", List.SetFilter(clsBeobachtungenList.eFilterModus.ID_Art, "1001"))
        Assert.Equal(2, List.RecordsAll())
    End Sub
    ' Job: the data-maintenance pass after a reference update fills the BirdBase species name from the scientific name.
    <Fact>
    Public Sub DataMaintenance_AfterReferenzUpdate_FillsBirdBaseName()
        Dim App = NewSession()
        Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @guid, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("guid", Guid.NewGuid)
            cmd.ExecuteNonQuery()
        End Using
        Dim DM As New clsDataMaintenance(App)
        Assert.True(DM.DoWorkAfterReferenzUpdate())
        Assert.Equal("Turdus merula", App.Database.DLookup("Art_BirdBase", "tblArten", "ID_Art=2001"))
    End Sub

End Class
