Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: work items of the data maintenance (clsDataMaintenance.DoWork) on a PostgreSQL session.</summary>
Public Class Part002DataMaintenanceTests

    ''' <summary>Runs one work item through DoWork, as the import (clsImport) does.</summary>
    Private Shared Sub Run(App As clsApplication, WorkItem As clsDataMaintenance.eWorkItems)
        Dim DM As New clsDataMaintenance(App)
        Dim Errors As String = ""
        AddHandler DM.LogError, Sub(ErrMsg) Errors &= ErrMsg
        DM.ClearWorkItems()
        DM.IsDoAllWorkItems = False
        DM.IsShowResult = False
        DM.SetWorkItemEnabled(WorkItem, True)
        Assert.True(DM.DoWork(), Errors)
    End Sub

    Private Shared Function Scalar(App As clsApplication, Sql As String, G As Guid) As Object
        Using cmd As New NpgsqlCommand(Sql, CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g", G)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Job: a record whose time detail is 24:00 moves once to midnight of the next day; running the maintenance again
    ' leaves it there (it went on by one more day on every run).
    <Fact>
    Public Sub DataMaintenance_TimeDetail2400_MovesDateOnce()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim App = Part002DataTests.NewSession()
            Dim G = Guid.NewGuid
            Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art, Datum) VALUES (@g, 1001, @d); " &
                                           "INSERT INTO tblDetails (GUID_Details, GUID_Daten, ID_UF, Wert) VALUES (@gd, @g, 7, '24:00')", CType(App.Database.OLEDBConnection, NpgsqlConnection))
                cmd.Parameters.AddWithValue("g", G)
                cmd.Parameters.AddWithValue("gd", Guid.NewGuid)
                cmd.Parameters.AddWithValue("d", New DateTime(2024, 5, 5, 14, 30, 0))
                cmd.ExecuteNonQuery()
            End Using

            Run(App, clsDataMaintenance.eWorkItems.UpdateUhrzeitDatumFromDetails)
            Assert.Equal(New DateTime(2024, 5, 6), CDate(Scalar(App, "SELECT Datum FROM tblDaten WHERE GUID_Daten=@g", G)))
            Run(App, clsDataMaintenance.eWorkItems.UpdateUhrzeitDatumFromDetails)
            Assert.Equal(New DateTime(2024, 5, 6), CDate(Scalar(App, "SELECT Datum FROM tblDaten WHERE GUID_Daten=@g", G)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Job: a record in the trash with a map sheet but no coordinates gets the sheet's centre as its coordinates (they
    ' were written to tblDaten, so the trash record never got them).
    <Fact>
    Public Sub DataMaintenance_Coordinates_FillsTrashRecordFromMapSheet()
        Dim App = Part002DataTests.NewSession()
        Dim G = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblTrash (GUID_Daten, ID_Art, MTB) VALUES (@g, 1001, 3446)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("g", G)
            cmd.ExecuteNonQuery()
        End Using

        Run(App, clsDataMaintenance.eWorkItems.Beobachtungen_Koordinaten)
        Dim X = Scalar(App, "SELECT xWGS84 FROM tblTrash WHERE GUID_Daten=@g", G)
        Dim Y = Scalar(App, "SELECT yWGS84 FROM tblTrash WHERE GUID_Daten=@g", G)
        Assert.False(IsDBNull(X))
        Assert.False(IsDBNull(Y))
        ' the centre of sheet 3446 (13.33 to 13.5 east, 52.5 to 52.6 north)
        Assert.InRange(CDbl(X), 13.33, 13.5)
        Assert.InRange(CDbl(Y), 52.5, 52.6)
    End Sub

    ' Job: the standard pass copies the species' category to a record without a lock entry (only records with a lock
    ' entry of type 0 got it); a record whose species has no category is left as it is and the pass ends.
    <Fact>
    Public Sub DataMaintenance_Standard_FillsCategoryOfUnlockedRecord()
        Dim App = Part002DataTests.NewSession()
        Dim G = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @ga, '4.0.0.2001', 'Turdus merula', 'Amsel', 4); " &
                                       "INSERT INTO tblDaten (GUID_Daten, ID_Art) VALUES (@g, 2001), (@g2, 1001)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("ga", Guid.NewGuid)
            cmd.Parameters.AddWithValue("g", G)
            cmd.Parameters.AddWithValue("g2", Guid.NewGuid)
            cmd.ExecuteNonQuery()
        End Using

        Run(App, clsDataMaintenance.eWorkItems.StandardSQLs)
        Assert.Equal(4, CInt(Scalar(App, "SELECT ID_Kategorie FROM tblDaten WHERE GUID_Daten=@g", G)))
    End Sub

End Class
