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

    ' Job: a sync started while the stop flag is still set ends at once and leaves the sync free again (status NoAction),
    ' so that the next start runs instead of being refused for ever.
    <Fact>
    Public Sub CloudSync_StartWhileStoppedLeavesSyncFree()
        Dim S = Sync("anna#7", "geheim")
        S.IsStopped = True
        Assert.True(S.StartSync())
        Assert.Equal(clsCloudSync.eSyncStatus.NoAction, S.SyncStatus)
        Assert.True(S.StartSync())
    End Sub

    ' Job: with "sync all recordings" the upload takes the recordings' data rows and the recordings they belong to.
    <Fact>
    Public Sub CloudSync_UploadAllRecordings_TakesRecordingOfItsData()
        Dim S = Sync("anna#7", "geheim")
        S.IsSyncAllAufnahme = True
        Dim App = S.Application
        If Not App.Database.IsConnectionOpen Then App.Database.OLEDBConnection.Open()
        Dim G = Function(x As String) NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(x, App.Database.OLEDBConnection, ",", True)
        Dim Recording = Guid.NewGuid.ToString
        App.Database.Execute("INSERT INTO tblAufnahme (GUID_Aufnahme, GUID_Ort, Flag_Service) VALUES (" & G(Recording) & ", " & G(Guid.NewGuid.ToString) & ", 0)")
        App.Database.Execute("INSERT INTO tblDaten (GUID_Daten, GUID_Group, ID_Art, Flag_Service) VALUES (" & G(Guid.NewGuid.ToString) & ", " & G(Recording) & ", 1, 0)")
        GetType(clsCloudSync).GetMethod("UploadDataToCloudInit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(S, Nothing)
        If Not App.Database.IsConnectionOpen Then App.Database.OLEDBConnection.Open()
        Assert.True(Convert.ToBoolean(App.Database.ExecuteScalar("SELECT Flag_Service FROM tblAufnahme WHERE GUID_Aufnahme=" & G(Recording))))
    End Sub

    ' Job: the upload stamps the observations the cloud took; their locks are lifted for that and put back. A lock the
    ' user switched off (type 0, its type kept in ID_Locktype_Tmp to switch it on again) stays off and keeps its type.
    <Fact>
    Public Sub CloudSync_UploadKeepsSwitchedOffLock()
        Dim S = Sync("anna#7", "geheim")
        Dim App = S.Application
        If Not App.Database.IsConnectionOpen Then App.Database.OLEDBConnection.Open()
        Dim G = Function(x As String) NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(x, App.Database.OLEDBConnection, ",", True)
        Dim Locked = Guid.NewGuid.ToString, Off = Guid.NewGuid.ToString
        App.Database.Execute("INSERT INTO tblLockStatus (GUID_Item, ID_Entity, ID_Locktype, ID_Locktype_Tmp, Flag_Deleted) VALUES (" & G(Locked) & ", 1, 5, 0, 0)")
        App.Database.Execute("INSERT INTO tblLockStatus (GUID_Item, ID_Entity, ID_Locktype, ID_Locktype_Tmp, Flag_Deleted) VALUES (" & G(Off) & ", 1, 0, 7, 0)")
        Dim Sent As New DataSet
        Sent.Tables.Add().Columns.Add("GUID_Daten", GetType(String))
        Sent.Tables(0).Rows.Add("{" & Locked & "}")
        Sent.Tables(0).Rows.Add("{" & Off & "}")
        GetType(clsCloudSync).GetMethod("UploadDataToCloudCompleted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(S, New Object() {Sent, clsCloudTables.eCloudTables.tblDaten})
        If Not App.Database.IsConnectionOpen Then App.Database.OLEDBConnection.Open()
        Dim Lock = Function(x As String, Column As String) Convert.ToInt32(App.Database.ExecuteScalar("SELECT " & Column & " FROM tblLockStatus WHERE GUID_Item=" & G(x)))
        Assert.Equal(5, Lock(Locked, "ID_Locktype"))
        Assert.Equal(0, Lock(Off, "ID_Locktype"))
        Assert.Equal(7, Lock(Off, "ID_Locktype_Tmp"))
    End Sub

End Class
