Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: the MBCS background service (MBCSService), configured by Config.xml under %PUBLIC%.</summary>
Public Class Part005ServiceTests

    Private Shared Function Connect(Cs As String) As clsApplication
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString(Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Return App
    End Function

    ''' <summary>A new MultiBaseCS database, its schema created through UpdateDataBase; its connection string.</summary>
    Private Shared Function NewDatabase() As String
        Dim Name = "mbcs_svc_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim ErrorMsg As String = ""
        Assert.True(Connect("Provider=NPGSQL;" & Cs).Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return "Provider=NPGSQL;" & Cs
    End Function

    ''' <summary>A %PUBLIC% folder whose service Config.xml names the database with the given work switched on.</summary>
    Private Shared Function PublicFolder(Cs As String, ParamArray Work() As String) As String
        Dim Dir = Path.Combine(Path.GetTempPath(), "p005svc_" & Guid.NewGuid.ToString("N"))
        Dim Config = Path.Combine(Dir, "melrevik GmbH", "MBCS_Service", "Config")
        Directory.CreateDirectory(Config)
        Call New XElement("MBCS_Service", New XElement("Database", New XElement("ConnectionString", Cs),
                                                       Work.Select(Function(w) New XElement(w, "True")))).Save(Path.Combine(Config, "Config.xml"))
        Return Dir
    End Function

    ' Job: a work pass (StartWork) connects to each database of Config.xml and brings an older table version up to date, logging it.
    <Fact>
    Public Sub WorkPass_UpdatesTableVersionOfConfiguredDatabase()
        Dim Cs = NewDatabase()
        With Connect(Cs).Database.Version
            .Parameter.TableVersion = .ApplicationTableVersion - 1
        End With
        Dim OldPublic = Environment.GetEnvironmentVariable("PUBLIC")
        Environment.SetEnvironmentVariable("PUBLIC", PublicFolder(Cs, "DoWork_UpdateTableVersion"))
        Dim Log As New List(Of String)
        Try
            Dim Service As New NORNERIO.MultiBaseCS.Interfaces.MBCSService
            AddHandler Service.AddLogItem, Sub(t) Log.Add(t)
            Service.StartWork()
        Finally
            Environment.SetEnvironmentVariable("PUBLIC", OldPublic)
        End Try
        Assert.Contains(Log, Function(l) l.EndsWith("MultiBaseCS Datenbanken: 1"))
        Assert.Contains(Log, Function(l) l.EndsWith("CheckTableVersion: Tabellenversion wurde aktualisiert"))
        Assert.DoesNotContain(Log, Function(l) l.Contains("Error:"))
        Assert.False(Connect(Cs).Database.Version.MustUpdateDataBase())
    End Sub

    ' Job: a work pass meets a Config.xml that can't be read; the reading error reaches the service's log
    ' ("Error: ReadDataFromXML: ...") and the pass goes on with no database.
    <Fact>
    Public Sub WorkPass_UnreadableConfig_LogsTheReadingError()
        Dim Dir = PublicFolder("")
        File.WriteAllText(Path.Combine(Dir, "melrevik GmbH", "MBCS_Service", "Config", "Config.xml"), "<MBCS_Service><Database><ConnectionString>kaputt")
        Dim OldPublic = Environment.GetEnvironmentVariable("PUBLIC")
        Environment.SetEnvironmentVariable("PUBLIC", Dir)
        Dim Log As New List(Of String)
        Try
            Dim Service As New NORNERIO.MultiBaseCS.Interfaces.MBCSService
            AddHandler Service.AddLogItem, Sub(t) Log.Add(t)
            Service.StartWork()
        Finally
            Environment.SetEnvironmentVariable("PUBLIC", OldPublic)
        End Try
        Assert.Contains(Log, Function(l) l.Contains("Error: ReadDataFromXML: "))
        Assert.Contains(Log, Function(l) l.EndsWith("MultiBaseCS Datenbanken: 0"))
    End Sub

    ' Job: the service runs in mono-service; its pass meets a queued import and checks the licence. There is none (no licence
    ' database; the account check cannot run in a service, which has no desktop), so the import is refused and marked failed.
    <Fact>
    Public Sub Service_InMonoService_RefusesQueuedImportWithoutLicence()
        Dim Cs = NewDatabase()
        Dim Item As New clsWorkerItem(Connect(Cs)) With {.ID_WorkerTyp = clsEnums.eWorkerItemType.Import_MBCS_File, .FileName = "/tmp/import.mbce"}
        Assert.True(Item.Store())

        Dim Dir = PublicFolder(Cs, "DoWork_WorkItems")
        Dim Repo = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(Repo, "005_NORNERIOMultiBaseCSInterfaces"))
            Repo = Path.GetDirectoryName(Repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim Exe = Path.Combine(Repo, "005_NORNERIOMultiBaseCSInterfaces", "service", "bin", "Debug", "net48", "MBCS_Service.exe")
        Dim Psi As New ProcessStartInfo("mono-service", "--debug -l:" & Path.Combine(Dir, "service.lock") & " """ & Exe & """") With {.UseShellExecute = False}
        Psi.EnvironmentVariables("PUBLIC") = Dir
        Psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Psi.EnvironmentVariables.Remove("DISPLAY")
        Dim LogFile = Path.Combine(Dir, "melrevik GmbH", "MBCS_Service", "Protokolle", Format(Now, "yyyy-MM-dd") & "_MBCS-Service.log")
        Dim Log As String = ""
        Using Host = Process.Start(Psi)
            Dim Until = Now.AddSeconds(60)
            Do While Now < Until AndAlso Not Log.Contains("Bearbeitung beendet für Datenbank")
                Threading.Thread.Sleep(500)
                If File.Exists(LogFile) Then Log = File.ReadAllText(LogFile)
            Loop
            Host.Kill()
        End Using
        Assert.Contains("MBCS-Service Dienst gestartet", Log)
        Assert.Contains("DoWork: WorkItems (1 Element)", Log)
        Assert.Contains("Bearbeitung abgebrochen (Fehler aufgetreten)", Log)
        Assert.DoesNotContain("Import gestartet", Log)
        Assert.Equal(clsEnums.eWorkerItemStatus.HasError, New clsWorkerItem(Connect(Cs), Item.GUID_WorkerItem).ID_Status)
    End Sub

    ' Job: a new worker item stored the first time keeps its start date (the INSERT wrote NULL for it).
    <Fact>
    Public Sub WorkerItem_NewItemStored_KeepsDateStarted()
        Dim Cs = NewDatabase()
        Dim Item As New clsWorkerItem(Connect(Cs)) With {.ID_WorkerTyp = clsEnums.eWorkerItemType.Import_MBCS_File, .DateStarted = New Date(2024, 5, 1, 10, 30, 0)}
        Assert.True(Item.Store())
        Assert.Equal(New Date(2024, 5, 1, 10, 30, 0), New clsWorkerItem(Connect(Cs), Item.GUID_WorkerItem).DateStarted.GetValueOrDefault)
    End Sub

End Class
