Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: BirdBase ring numbers and the ring's derived data on a PostgreSQL session.</summary>
Public Class Part002BirdBaseRingTests

    Private Shared Sub Exec(App As clsApplication, Sql As String, ParamArray Values() As Object)
        Using cmd As New NpgsqlCommand(Sql, CType(App.Database.OLEDBConnection, NpgsqlConnection))
            For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Job: a ring number typed as one text ("DEW XA 101") is split by the home centre's ring series into centre, series
    ' and number, and the ring is found in its series.
    <Fact>
    Public Sub ParseRingnummer_SplitsByRingSeriesOfHomeCentre()
        Dim App = Part002DataTests.NewSession()
        Exec(App, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Zentrale, ID_Personentyp, Flag_Aktuell, Flag_HomeZentrale, Flag_Deleted, Flag_Visible) VALUES (@p0, 9, 'Vogelwarte', 'DEW', @p1, 1, 1, 0, 1)",
             Guid.NewGuid, CInt(clsEnums.ePersonentyp.BirdBase_Zentrale))
        App.NetObjects.BirdBaseZentralen.FillZentralen()
        Dim S As New clsRingserie(App) With {.Zentrale = "DEW", .Ringserie = "XA", .ID_AddIn = clsEnums.eAddInType.Birdbase}
        Assert.True(S.Store())
        Assert.Equal(2, S.Ringe.CreateRinge(101, 102, 1, "", Nothing))

        Dim R As New clsBirdBaseRingnummer(App)
        Assert.True(R.ParseRingnummer("DEW XA 101"))
        Assert.Equal({"DEW", "XA", "101"}, {R.Zentrale, R.Ringserie, R.Ringnummer})
        Assert.True(App.NetObjects.BirdBaseZentralen("DEW").IsRingValidByGUIDRingserie(S.GUID_Ringserie, "101"))
    End Sub

    ' Job: a recovery stored without coordinates after a dated ringing gets its derived data (days since ringing)
    ' but no flight distance: nothing is measured to position 0/0.
    <Fact>
    Public Sub StoreRecoveryWithoutCoordinates_KeepsFlightDistanceZero()
        Dim App = Part002DataTests.NewSession()
        Dim Ringer = Guid.NewGuid, Finder = Guid.NewGuid, Ort = Guid.NewGuid
        Exec(App, "INSERT INTO tblBeobachter (GUID_Beobachter, ID_Beobachter, Beobachter, Nachname, Flag_Deleted, Flag_Visible) VALUES (@p0, 7, 'Beringer', 'Beringer', 0, 1), (@p1, 8, 'Finder', 'Finder', 0, 1);" &
                  "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p2, 1, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", Ringer, Finder, Ort)
        Dim B As New clsBirdBaseBeobachtung(App) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
            .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString, .xWGS84 = 8.5, .yWGS84 = 52.1}
        Assert.True(B.Store())
        Dim W As New clsBirdBaseBeobachtung(App) With {.ID_FundTyp = clsEnums.eFundTyp.Wiederfund, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
            .ID_Art = 1, .Datum = #6/1/2025#, .GUID_Beobachter = Finder.ToString}
        Assert.True(W.Store())

        Using cmd As New NpgsqlCommand("SELECT Tagesdifferenz, COALESCE(Flugstrecke, 0), COALESCE(wwFlugstrecke, 0) FROM tblDatenZusatz WHERE GUID_Daten = @g", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g", Guid.Parse(W.GUID_Daten))
            Using r = cmd.ExecuteReader
                Assert.True(r.Read)
                Assert.Equal(396, Convert.ToInt32(r(0)))
                Assert.Equal(0.0, Convert.ToDouble(r(1)))
                Assert.Equal(0.0, Convert.ToDouble(r(2)))
            End Using
        End Using
    End Sub

    ' Job: a new ring series refused as a duplicate is corrected to another series code in the same object and is
    ' then stored (the refused store kept its new GUID, which locked the series code against the correction).
    <Fact>
    Public Sub RingserieStore_AfterDuplicateRefused_CorrectedSeriesIsStored()
        Dim App = Part002DataTests.NewSession()
        Dim First As New clsRingserie(App) With {.Zentrale = "DEW", .Ringserie = "XA", .ID_AddIn = clsEnums.eAddInType.Birdbase}
        Assert.True(First.Store())
        Dim S As New clsRingserie(App) With {.Zentrale = "DEW", .Ringserie = "XA", .ID_AddIn = clsEnums.eAddInType.Birdbase}
        Assert.False(S.Store())
        S.Ringserie = "XB"
        Assert.True(S.Store())
        Assert.Equal("XB", New clsRingserie(App, S.GUID_Ringserie).Ringserie)
    End Sub

    ' Job: the missing rings of a BatBase ring issue with a plain numeric range and no series letters are computed
    ' from the ring numbers recorded in the data (an empty series was used as the text to remove and threw).
    <Fact>
    Public Sub RingausgabeCheckMissingRings_WithoutSerie_ListsMissingNumbers()
        Dim App = Part002DataTests.NewSession()
        Dim B = Guid.NewGuid
        Exec(App, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@p0, 'Beringer', 0, 1);" &
                  "INSERT INTO tblDaten (GUID_Daten, Ringnummer) VALUES (@p1, '00101')", B, Guid.NewGuid)
        Dim A As New clsRingausgabe(App, B.ToString, Today, "", "100-102", 0)
        Assert.True(A.CheckMissingRings())
        Assert.Equal("00100, 00102", A.FehlendeRinge)
        Assert.Equal(2, A.FehlendeRinge_Summe)
    End Sub

End Class
