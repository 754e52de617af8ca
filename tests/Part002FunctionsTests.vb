Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: helpers of clsFunctions on a PostgreSQL session.</summary>
Public Class Part002FunctionsTests

    ' Job: the selected species are turned into system codes for a selection; a code without dots read before a code
    ' with dots is kept (the lowest dot count was overwritten by the next code, so "BN" was missing).
    <Fact>
    Public Sub SystemCodes_CodeWithoutDotsFirst_IsKept()
        Dim App = Part002DataTests.NewSession()
        For Each Item In {(1001, "BN"), (1002, "CX.UMK")}
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, ID_Kategorie) VALUES (@id, @guid, @code, @name, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
                cmd.Parameters.AddWithValue("id", Item.Item1)
                cmd.Parameters.AddWithValue("guid", Guid.NewGuid)
                cmd.Parameters.AddWithValue("code", Item.Item2)
                cmd.Parameters.AddWithValue("name", "Art " & Item.Item1)
                cmd.ExecuteNonQuery()
            End Using
        Next
        Assert.Equal({"BN", "CX.UMK"}, App.NetObjects.Functions.GetSystemCodesRekursiv(App, "1001,1002").ToArray)
    End Sub

    ' Job: the habitat-type species of an unknown species list are asked for (FFH report, import): an empty table
    ' comes back (the query had no FROM clause and failed).
    <Fact>
    Public Sub FFHLRTArten_UnknownSpeciesList_GivesEmptyTable()
        Dim App = Part002DataTests.NewSession()
        Dim Table = App.NetObjects.Functions.GetFFHLRTArten(App, 1, 99999, 2020, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen, clsEnums.eBioGeogrRegion.Kontinental)
        Assert.NotNull(Table)
        Assert.True(Table.Columns.Contains("ID_LRTArt"))
        Assert.Equal(0, Table.Rows.Count)
    End Sub

    ' Job: the Werbeo service reads a user's last work date; a user whose name starts another stored user's name has
    ' none of his own (the other user's date was returned, so his data since then was skipped).
    <Fact>
    Public Sub WerbeoLastWorkDate_NamePrefixOfOtherUser_GivesNoDate()
        Dim App = Part002DataTests.NewSession()
        Dim WorkDate As New DateTime(2024, 5, 1, 10, 30, 0)
        Assert.True(App.Database.Parameter.SetWerbeoLastWorkDate(False, 3, 7, "Anna", WorkDate))
        Assert.Equal(WorkDate, App.Database.Parameter.GetWerbeoLastWorkDate(False, 3, 7, "Anna"))
        Assert.Equal(New DateTime(1900, 1, 1), App.Database.Parameter.GetWerbeoLastWorkDate(False, 3, 7, "Ann"))
    End Sub
End Class
