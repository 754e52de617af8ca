Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the session start on PostgreSQL (clsApplication, its database and table version).</summary>
Public Class Part002SessionTests

    Private Shared Function NewDatabase() As String
        Dim Name = "mbcs_session_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        ' The marker table that makes a database a MultiBaseCS database, as the database creation writes it.
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Return Cs
    End Function

    ' Job: connect to an empty database and create the schema through UpdateDataBase.
    <Fact>
    Public Sub EmptyDatabase_IsCreatedByUpdateDataBase()
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & NewDatabase(), ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.MustUpdateDataBase())
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Assert.False(App.Database.Version.MustUpdateDataBase())
    End Sub
End Class
