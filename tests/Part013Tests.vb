' Drives the update manager against a local update server that serves zip packages from a temp
' folder. Reflection points the manager's settings at that server, and installed products are
' written as registry keys under HKLM. clsDownload is checked directly. frmMain is shown, and
' messages are pumped until the expected grid row or the unpacked files appear. Each test
' redirects the PUBLIC environment variable to a fresh temp folder, and registry keys are removed
' again in Finally.
Imports System.IO
Imports System.IO.Compression

Public Class Part013Tests

    ''' <summary>Points the UpdateManager's settings (web service, connectivity check) at the local service.</summary>
    Private Shared Sub SetSetting(name As String, value As String)
        ' My.MySettings is Friend in its assembly, so its type is looked up by name in
        ' clsDownload's assembly. Default returns the shared settings instance, and the String
        ' indexer Item sets the value.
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
        ' The variable is set for the whole process before the server and client run, so the
        ' manager works in a new, empty folder.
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

    Private Const cProducts As String = "Software\melrevik GmbH\UpdateManager"

    ''' <summary>Shows frmMain as the program does and pumps messages until done() holds or the time runs out.</summary>
    Private Shared Function ShowUntil(done As Func(Of DataGridView, Boolean)) As Boolean
        Using f As New UpdateManager.frmMain
            Dim grid = CType(f.Controls.Find("DataGridView", True)(0), DataGridView)
            f.Show()
            ' Waits up to 30 seconds, testing the condition every 50 ms after DoEvents has run the
            ' form's pending events. False means the condition never held in time.
            Dim until = DateTime.Now.AddSeconds(30)
            While DateTime.Now < until
                Application.DoEvents()
                If done(grid) Then Return True
                Threading.Thread.Sleep(50)
            End While
            Return False
        End Using
    End Function

    Private Shared Function GridRow(grid As DataGridView, app As String) As DataGridViewRow
        For Each r As DataGridViewRow In grid.Rows
            If CStr(r.Cells("Application").Value) = app Then Return r
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Start_ListsInstalledProductsFromRegistry()
        Dim app = "testlist" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Environment.SetEnvironmentVariable("PUBLIC", Path.Combine(Path.GetTempPath(), "pub_" & Guid.NewGuid().ToString("N")))
        ' No server is started here, and the connectivity check is aimed at port 1 of localhost.
        ' The grid row has to come from the registry entry alone.
        SetSetting("WebCheckUrl", "http://localhost:1/")
        ' Writing under HKLM needs the rights to change that hive. The app name gets eight random
        ' hex digits, so repeated runs each use their own key.
        Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(cProducts & "\" & app)
            k.SetValue("VersionMSI", "3.4.5.6")
        End Using
        Try
            Dim version As String = Nothing
            Assert.True(ShowUntil(Function(g)
                                      Dim r = GridRow(g, app)
                                      If r IsNot Nothing Then version = CStr(r.Cells("VersionLocal").Value)
                                      Return r IsNot Nothing
                                  End Function))
            Assert.Equal("3.4.5.6", version)
        Finally
            RemoveProduct(app)
        End Try
    End Sub

    Private Shared Sub RemoveProduct(app As String)
        ' Deletes this product's key. If no product is left under cProducts, it also deletes the
        ' vendor key above it.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(cProducts & "\" & app)
        Using k = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(cProducts)
            If k.SubKeyCount = 0 Then Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Software\melrevik GmbH")
        End Using
    End Sub

    <Fact>
    Public Sub Start_DownloadsAndUnzipsNewerVersion()
        Dim app = "testdl" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim pub = Path.Combine(Path.GetTempPath(), "pub_" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("PUBLIC", pub)
        Using server As New UpdateServiceStandIn.UpdateServer(NewUpdateFolder(app, "1.2.0.0"))
            server.Start()
            SetSetting("_melrevik_Update_Manager_de_3_4_u_service_SWUpdate", server.ServiceUrl)
            SetSetting("WebCheckUrl", "http://localhost:" & server.HttpPort & "/")
            Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(cProducts & "\" & app)
                k.SetValue("VersionMSI", "1.0.0.0")
            End Using
            Try
                ' The manager unpacks into Documents, the vendor folder, Updates and the app name
                ' below PUBLIC, which here lies inside the temp folder.
                Dim dir = Path.Combine(pub, "Documents", "melrevik GmbH", "Updates", app)
                ' UPDATEVERSION must have content, not only exist, so the test does not read it
                ' between its creation and its write.
                Assert.True(ShowUntil(Function(g) File.Exists(Path.Combine(dir, "setup.exe")) AndAlso File.Exists(Path.Combine(dir, "UPDATEVERSION")) AndAlso
                                                  New FileInfo(Path.Combine(dir, "UPDATEVERSION")).Length > 0))
                Assert.Equal("setup 1.2.0.0", File.ReadAllText(Path.Combine(dir, "setup.exe")))
                Assert.Equal("1.2.0.0", File.ReadAllText(Path.Combine(dir, "UPDATEVERSION")))
            Finally
                RemoveProduct(app)
            End Try
        End Using
    End Sub

    ''' <summary>-h: frmMain reads it from the process's own command line (My.Application.CommandLineArgs), which a test cannot set;
    ''' so this takes the path it selects (_InTray): the window shown at start is hidden on Load.</summary>
    <Fact>
    Public Sub StartWithH_HidesWindowInTray()
        Environment.SetEnvironmentVariable("PUBLIC", Path.Combine(Path.GetTempPath(), "pub_" & Guid.NewGuid().ToString("N")))
        Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Using f As New UpdateManager.frmMain
            Assert.True(f.Visible)
            ' The field is set before Load is invoked by hand, since Load is where the form
            ' decides to hide. Right after construction the form is still visible.
            GetType(UpdateManager.frmMain).GetField("_InTray", bf).SetValue(f, True)
            GetType(UpdateManager.frmMain).GetMethod("frmMain_Load", bf).Invoke(f, {f, EventArgs.Empty})
            Assert.False(f.Visible)
        End Using
    End Sub

End Class
