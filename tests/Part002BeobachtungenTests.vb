Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the observation list's filters and a BirdBase record's aliases on a PostgreSQL session.</summary>
Public Class Part002BeobachtungenTests

    Private Shared Sub Exec(App As clsApplication, Sql As String, ParamArray Values() As Object)
        Using cmd As New NpgsqlCommand(Sql, CType(App.Database.OLEDBConnection, NpgsqlConnection))
            For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function StoredObservation(App As clsApplication) As clsBeobachtung
        Dim B As New clsBeobachtung(App)
        B.ID_Art = 1001
        B.Datum = New DateTime(2024, 5, 1)
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Return B
    End Function

    ' Job: the list filtered to an import's records with correction elements finds such a record (the
    ' subquery named the table KorrekturElemente without its tbl prefix, so the filter always failed).
    <Fact>
    Public Sub ObservationList_ImportKorrekturElementeFilter_FindsRecord()
        Dim App = Part002DataTests.NewSession()
        Dim B = StoredObservation(App)
        Dim Import = Guid.NewGuid
        Exec(App, "UPDATE tblDaten SET GUID_Import=@p0 WHERE GUID_Daten=@p1", Import, Guid.Parse(B.GUID_Daten))
        Exec(App, "INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, GUID_Daten, ID_Status) VALUES (@p0, @p1, 0)", Guid.NewGuid, Guid.Parse(B.GUID_Daten))

        Dim List As New clsBeobachtungenList(App)
        Assert.Equal("", List.SetFilter(clsBeobachtungenList.eFilterModus.GUID_Import_KorrekturElemente, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Import.ToString, App.Database.OLEDBConnection)))
        Assert.Equal(1, List.RecordsAll())
    End Sub

    ' Job: a filter checked with a sort order finds the stored record (the count query carried the
    ' ORDER BY, which PostgreSQL rejects, so a valid filter was reported as an error).
    <Fact>
    Public Sub ObservationList_CheckWhereClauseWithOrder_FindsRecord()
        Dim App = Part002DataTests.NewSession()
        StoredObservation(App)
        Dim HasRecords As Boolean = False
        Assert.Equal("", New clsBeobachtungenList(App).CheckWhereClause("tblDaten.ID_Art=1001", clsBeobachtungenList.eFilterModus.BenutzerSQL, HasRecords, "tblDaten.Datum"))
        Assert.True(HasRecords)
    End Sub

    ' Job: BirdBase aliases of a record: the same extra ring is not taken twice, and removing the alias
    ' chosen in the alias list (by its row's ring parts, as the edit form passes them) removes that one.
    <Fact>
    Public Sub BirdBaseAlias_DeleteChosenUnsavedAlias_RemovesThatAlias()
        Dim App = Part002DataTests.NewSession()
        Dim B As New clsBirdBaseBeobachtung(App) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345"}
        For Each Nr In {"111", "222"}
            Assert.NotEqual("", B.AddAlias(New clsBirdBaseRingnummer(App) With {.Zentrale = "DEW", .Ringserie = "X", .Ringnummer = Nr}, clsEnums.eAliasTyp.Zusatzring))
        Next
        Assert.Equal("", B.AddAlias(New clsBirdBaseRingnummer(App) With {.Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "111"}, clsEnums.eAliasTyp.Zusatzring))

        Dim Kept = B.ListAlias.Values(0).Alias_Ringnummer
        Dim Chosen = B.DataTableAlias.Rows.Cast(Of DataRow).Single(Function(r) r("RingnummerText").ToString = "DEW X " & B.ListAlias.Values(1).Alias_Ringnummer)
        Assert.True(B.DeleteAlias("", Chosen("Zentrale").ToString, Chosen("Ringserie").ToString, Chosen("Ringnummer").ToString))
        Assert.Equal(Kept, B.ListAlias.Values.Single.Alias_Ringnummer)
    End Sub

End Class
