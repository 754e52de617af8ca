Imports System.IO
Imports System.IO.Compression

Public Class Part013Tests

    ''' <summary>Points the UpdateManager's settings (web service, connectivity check) at the local service.</summary>
    Private Shared Sub SetSetting(name As String, value As String)
        Dim t = GetType(UpdateManager.clsDownload).Assembly.GetType("UpdateManager.My.MySettings")
        Dim settings = t.GetProperty("Default").GetValue(Nothing)
        t.GetProperty("Item", New Type() {GetType(String)}).SetValue(settings, value, New Object() {name})
    End Sub

    Private Shared Function NewUpdateFolder(app As String, ParamArray versions() As String) As String
        Dim root = Path.Combine(Path.GetTempPath(), "upd_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, app))
        For Each v In versions
            Using z = ZipFile.Open(Path.Combine(root, app, app & "_" & v & ".zip"), ZipArchiveMode.Create)
                Using w As New StreamWriter(z.CreateEntry("setup.exe").Open())
                    w.Write("setup " & v)
                End Using
            End Using
        Next
        Return root
    End Function

    <Fact>
    Public Sub Download_FindsNewestVersionOnTheUpdateService()
        Dim pub = Path.Combine(Path.GetTempPath(), "pub_" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("PUBLIC", pub)
        Using server As New UpdateServiceStandIn.UpdateServer(NewUpdateFolder("TestApp", "1.1.0.0", "1.2.0.0"))
            server.Start()
            SetSetting("_melrevik_Update_Manager_de_3_4_u_service_SWUpdate", server.ServiceUrl)
            SetSetting("WebCheckUrl", "http://localhost:" & server.HttpPort & "/")

            Dim older As New UpdateManager.clsDownload With {.AppName = "TestApp", .LocalVersion = "1.0.0.0"}
            older.FillData()
            Assert.Equal("1.2.0.0", older.WebVersion)
            Assert.True(older.HasDownload)

            Dim current As New UpdateManager.clsDownload With {.AppName = "TestApp", .LocalVersion = "1.2.0.0"}
            current.FillData()
            Assert.False(current.HasDownload)
        End Using
    End Sub

End Class
