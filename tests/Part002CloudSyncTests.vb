Imports NORNERIO.MultiBaseCS.BaseClasses
Imports CloudServiceStandIn

''' <summary>Part 002: the cloud sync (clsCloudSync) at the cloud service and its sign-in server, the local stand-in
''' on the port 002's settings name.</summary>
Public Class Part002CloudSyncTests

    Private Shared Function Sync(User As String, Password As String) As clsCloudSync
        ' A database of its own: what other tests leave in the shared one does not matter here.
        Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = "mbcs_cloud_" & Guid.NewGuid.ToString("N").Substring(0, 8)}.ConnectionString
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & New Npgsql.NpgsqlConnectionStringBuilder(Cs).Database & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Using c As New Npgsql.NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, "", False, True, True)
        Return New clsCloudSync(App) With {.IsCheckWebConnection = False, .Account_UserName = User, .Account_Password = Password}
    End Function

    ' Job: the sync signs in with its account (user#cloud-id), registers the computer and reads the cloud's name;
    ' a wrong password is refused with the sign-in server's answer.
    <Fact>
    Public Sub CloudSync_SignsInAtItsCloud()
        Using Server As New CloudServer(8091)
            Server.AddAccount("anna", "geheim", 7, "Testcloud")
            Server.Start()
            Dim ErrMsg As String = ""
            Dim Good = Sync("anna#7", "geheim")
            Assert.Equal(1, Good.CheckLoginData(ErrMsg))
            Assert.Equal("Testcloud", Good.GetCloudName())
            Assert.Equal(-4, Sync("anna#7", "falsch").CheckLoginData(ErrMsg))
            Assert.Contains("Zugangsdaten sind nicht korrekt", ErrMsg)
        End Using
    End Sub

End Class
