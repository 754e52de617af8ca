Imports System.Net
Imports System.Xml
Imports NORNERIO.Standard.Components

''' <summary>
''' Starts the map server site (002_NORNERIOMultiBaseCSBaseClasses/web: MapService.ashx, web.config,
''' Config/Data/ConfigMapServer.xml) in the xsp4 stand-in on localhost, with both connection strings
''' of the configuration pointed at the test PostgreSQL database (MBCS_PG).
''' </summary>
Public NotInheritable Class MapServiceSite
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly _Host As Process
    Private ReadOnly _Dir As String

    Public Sub New()
        Dim repo = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(repo, "002_NORNERIOMultiBaseCSBaseClasses", "web"))
            repo = IO.Path.GetDirectoryName(repo.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        Dim web = IO.Path.Combine(repo, "002_NORNERIOMultiBaseCSBaseClasses", "web")
        _Dir = IO.Path.Combine(IO.Path.GetTempPath(), "p002ms_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(_Dir, "Config", "Data"))
        IO.Directory.CreateDirectory(IO.Path.Combine(_Dir, "bin"))
        IO.File.Copy(IO.Path.Combine(web, "MapService.ashx"), IO.Path.Combine(_Dir, "MapService.ashx"))
        IO.File.Copy(IO.Path.Combine(web, "web.config"), IO.Path.Combine(_Dir, "web.config"))
        Dim config = IO.File.ReadAllText(IO.Path.Combine(web, "Config", "Data", "ConfigMapServer.xml"))
        config = config.Replace("Host=127.0.0.1;Port=5432;Username=postgres;Password=postgres;Database=mbcs_test", TestDb.ConnectionString)
        IO.File.WriteAllText(IO.Path.Combine(_Dir, "Config", "Data", "ConfigMapServer.xml"), config)
        For Each f In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll").Concat({IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "xsp4.exe")})
            IO.File.Copy(f, IO.Path.Combine(_Dir, "bin", IO.Path.GetFileName(f)))
        Next

        ' the licence database has its structure but holds no licence: no "MapServer" right
        Dim lic As New clsDataBaseLicense("MultiBaseCS", 400)
        lic.SetConnectionFromConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString, False)
        lic.CreateBataBaseStructure()

        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Url = "http://localhost:" & port & "/MapService.ashx"
        Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(_Dir, "bin", "xsp4.exe") & """ --root """ & _Dir & """ --port " & port) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        _Host = Process.Start(psi)
        _Host.StandardOutput.ReadLine()
    End Sub

    ''' <summary>GETs MapService.ashx?query and returns the answer's text.</summary>
    Public Function [Get](query As String) As String
        Using wc As New WebClient
            Return wc.DownloadString(Url & "?" & query)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _Host.HasExited Then _Host.Kill()
        _Host.WaitForExit(10000)
        Try
            IO.Directory.Delete(_Dir, True)
        Catch
        End Try
    End Sub
End Class

Public Class Part002MapServiceTests
    Implements IClassFixture(Of MapServiceSite)

    Private ReadOnly _Site As MapServiceSite

    Public Sub New(site As MapServiceSite)
        _Site = site
    End Sub

    Private Shared Function ServiceException(answer As String) As String
        Dim doc As New XmlDocument
        doc.LoadXml(answer.TrimStart(ChrW(&HFEFF)))
        Return doc.SelectSingleNode("/ServiceExceptionReport/ServiceException").InnerText
    End Function

    ' Job: WMS GetCapabilities lists the configured layers (and the fixed raster layers) with the service's own URL.
    <Fact>
    Public Sub WmsGetCapabilitiesListsTheConfiguredLayers()
        Dim doc As New XmlDocument
        doc.LoadXml(_Site.Get("SERVICE=WMS&REQUEST=GetCapabilities"))
        Dim names = doc.SelectNodes("/WMS_Capabilities/Capability/Layer/Layer/Name").Cast(Of XmlNode).Select(Function(n) n.InnerText).ToList()
        Assert.Contains("Beobachtungen", names)
        Assert.Contains("TK25", names)
        Assert.Contains(_Site.Url, doc.OuterXml)
    End Sub

    ' A wrong parameter is answered with the ServiceExceptionReport the code writes.
    <Fact>
    Public Sub WrongServiceParameterIsAnsweredWithTheCodesError()
        Assert.Equal("Invalid SERVICE parameter. Possibilities are {WMS|WFS}", ServiceException(_Site.Get("SERVICE=XYZ&REQUEST=GetCapabilities")))
        Assert.Equal("Missing mandatory REQUEST parameter. Possibilities are {GetCapabilities|GetMap|GetFeatureInfo|GetLegendGraphic}", ServiceException(_Site.Get("SERVICE=WMS")))
    End Sub

    ' Job: GetMap / GetFeature for a small extent. The licence database holds no "MapServer" right, so
    ' both are refused by the licence check before any data is read.
    <Fact>
    Public Sub GetMapAndGetFeatureAreRefusedWithoutTheMapServerRight()
        Assert.Equal("No valid SERVICE License.", ServiceException(_Site.Get("SERVICE=WMS&REQUEST=GetMap&LAYERS=Beobachtungen&SRS=EPSG:4326&BBOX=13.0,52.3,13.1,52.4&WIDTH=64&HEIGHT=64&FORMAT=image/png")))
        Assert.Equal("No valid SERVICE License.", ServiceException(_Site.Get("SERVICE=WFS&REQUEST=GetFeature&TYPENAME=mbcs:Beobachtungen&BBOX=13.0,52.3,13.1,52.4")))
    End Sub

End Class
