Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NetTopologySuite.Geometries
Imports Npgsql

''' <summary>
''' Part 003: the PDF maps of a place (FFH work maps, Quartierbogen, beaver territory map) on a WMS background
''' of group "Luftbild" whose address is a local listener answering every GetMap with a PNG.
''' </summary>
Public Class Part003MapFormsTests

    Private Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_p003mf_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Sub Execute(App As clsApplication, Sql As String, ParamArray Values() As Object)
        Using cmd As New NpgsqlCommand(Sql, CType(App.Database.OLEDBConnection, NpgsqlConnection))
            For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The local WMS (group Luftbild) in tblConfigWMS; the map forms are set to WMS / Luftbild and the given folder.</summary>
    Private Shared Function StartWms(App As clsApplication, Form As String, Folder As String) As Net.HttpListener
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start() : Dim Port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
        Dim Listener As New Net.HttpListener()
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/wms/")
        Listener.Start()
        Threading.Tasks.Task.Run(Sub()
                                     While Listener.IsListening
                                         Try
                                             Dim ctx = Listener.GetContext()
                                             Dim Size = Function(n As String) CInt(Text.RegularExpressions.Regex.Match(ctx.Request.Url.Query & "&" & n & "=10", n & "=(\d+)", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value)
                                             Using bmp As New Bitmap(Size("WIDTH"), Size("HEIGHT")), g = Graphics.FromImage(bmp), ms As New IO.MemoryStream()
                                                 g.Clear(Color.LightGreen)
                                                 bmp.Save(ms, Drawing.Imaging.ImageFormat.Png)
                                                 ctx.Response.ContentType = "image/png"
                                                 ctx.Response.OutputStream.Write(ms.ToArray, 0, CInt(ms.Length))
                                             End Using
                                             ctx.Response.Close()
                                         Catch
                                             Exit While
                                         End Try
                                     End While
                                 End Sub)
        ' The FFH work map form offers the groups of the custom services, the PDF maps draw from the public ones.
        For Each LayerType In {NORNERIO.Standard.GIS.clsWMSService.eLayerType.PublicServices, NORNERIO.Standard.GIS.clsWMSService.eLayerType.CustomWMS}
            Execute(App, "INSERT INTO tblConfigWMS (ID_WMS, GUID_WMS, Titel, BasisURL, Layer, Format, SRS, Gruppe, ID_LayerType, Flag_Deleted) VALUES (@p3, @p0, 'Test', @p1, 'L', 'image/png', 'EPSG:4326', 'Luftbild', @p2, 0)",
                    Guid.NewGuid, "http://127.0.0.1:" & Port & "/wms/service", CInt(LayerType), CInt(LayerType))
        Next
        For Each Setting In {("MapMode", CStr(CInt(clsEnums.eMapImageModus.WMS))), ("MapType", "Luftbild"), ("DestinationPath", Folder)}
            App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, Form, Setting.Item1, Setting.Item2)
        Next
        Return Listener
    End Function

    ''' <summary>A place (polygon around 13 E / 51 N) and its GUID.</summary>
    Private Shared Function AddPlace(App As clsApplication, Name As String, Optional GUID_Parent As Guid? = Nothing, Optional ID_Detail As Integer = 0) As Guid
        Dim G = Guid.NewGuid
        Dim Poly = New GeometryFactory().CreatePolygon({New Coordinate(13.0, 51.0), New Coordinate(13.01, 51.0), New Coordinate(13.01, 51.01), New Coordinate(13.0, 51.0)})
        Execute(App, "INSERT INTO tblGeometrie (ID_Ort, GUID_Ort, Ortsbezeichnung, Flag_Deleted, Flag_Visible, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84, WKB, GUID_Parent, ID_Biberrevierdetail, ID_Status) VALUES ((SELECT COALESCE(MAX(ID_Ort), 0) + 1 FROM tblGeometrie), @p0, @p1, 0, 1, 0, 0, 3, 13.005, 51.005, @p2, @p3, @p4, 584)",
                G, Name, New NetTopologySuite.IO.WKBWriter().Write(Poly), If(GUID_Parent, Guid.Empty), ID_Detail)
        Return G
    End Function

    Private Shared Sub Invoke(Form As Object, Method As String, ParamArray Args() As Object)
        Form.GetType.GetMethod(Method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Form, If(Args.Length = 0, Nothing, Args))
    End Sub

    ''' <summary>Closes the task dialogs the job shows at its end and returns their texts.</summary>
    Private Shared Function RunClosingMessages(Job As Action) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each f In System.Windows.Forms.Application.OpenForms.OfType(Of NORNERIO.Standard.Controls.DevEx.frmTaskDialog).Where(Function(x) x.Visible).ToList
                                        Texts.Add(f.Hauptanweisung & " " & f.Inhalt) : f.Close()
                                    Next
                                End Sub
        Try
            Closer.Start()
            Job()
        Finally
            Closer.Dispose()
        End Try
        Return Texts
    End Function

    ' Job: FFH work maps (places tree, "Arbeitskarten FFH"): for each chosen study area a PDF map is written
    ' to the target folder, named after the area.
    <Fact>
    Public Sub FFHWorkMaps_AreaWithGeometry_WritesPdfToFolder()
        Dim App = NewSession()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_ffhmap_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        Dim Listener = StartWms(App, "Forms.frmCreateFFHMonitoringMap", Folder)
        Try
            Dim UG = AddPlace(App, "Muldeaue")
            Using f As New DevEx.frmCreateFFHMonitoringMap(App)
                f.GUID_Ort_Add(UG.ToString)
                f.Show()
                Dim Texts = RunClosingMessages(Sub() Invoke(f, "FormFooter_OKButtonClick"))
                Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Muldeaue.pdf")), String.Join(" | ", Texts))
                Assert.Contains(Texts, Function(t) t.Contains("Es wurde 1 Arbeitskarte erstellt."))
            End Using
        Finally
            Listener.Stop()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Error path: an area without geometry gives no map; the summary names it instead of stopping the run.
    <Fact>
    Public Sub FFHWorkMaps_AreaWithoutGeometry_ReportedAsSuch()
        Dim App = NewSession()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_ffhmap_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        Dim Listener = StartWms(App, "Forms.frmCreateFFHMonitoringMap", Folder)
        Try
            Dim UG = AddPlace(App, "Leer")
            Execute(App, "UPDATE tblGeometrie SET WKB=NULL, xWGS84=0, yWGS84=0")
            Using f As New DevEx.frmCreateFFHMonitoringMap(App)
                f.GUID_Ort_Add(UG.ToString)
                f.Show()
                Dim Texts = RunClosingMessages(Sub() Invoke(f, "FormFooter_OKButtonClick"))
                Assert.Contains(Texts, Function(t) t.Contains("weil es keine Geometrie enthält"))
                Assert.Empty(IO.Directory.GetFiles(Folder))
            End Using
        Finally
            Listener.Stop()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the Quartierbogen of a roost is laid out as a PDF and opened in the PDF viewer.
    <Fact>
    Public Sub Quartierbogen_Roost_OpensPdfViewer()
        Dim App = NewSession()
        Dim Listener = StartWms(App, "Forms.frmCreateQuartierbogen", "")
        Try
            Dim Q = AddPlace(App, "Kirchturm")
            Using f As New DevEx.frmCreateQuartierbogen(App) With {.GUID_Ort = Q.ToString}
                f.Show()
                Dim Texts = RunClosingMessages(Sub() Invoke(f, "FormFooter_OKButtonClick"))
                Dim Viewer = System.Windows.Forms.Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(x) x.Text = "Quartierbogen")
                Assert.True(Viewer IsNot Nothing, String.Join(" | ", Texts))
                Viewer.Close()
            End Using
        Finally
            Listener.Stop()
        End Try
    End Sub

    ' Job: the beaver territory map of a territory with its boundary is laid out as a PDF and opened in the viewer.
    <Fact>
    Public Sub Biberrevierkarte_TerritoryWithBoundary_OpensPdfViewer()
        Dim App = NewSession()
        Dim Listener = StartWms(App, "Forms.frmCreateBiberrevierkarte", "")
        Try
            Dim Revier = AddPlace(App, "Elbaue")
            AddPlace(App, "Grenze", Revier, CInt(clsEnums.eBiberrevierdetail.Reviergrenze))
            ' Only the boundary in the legend: it draws its own symbol (the others use icon resources).
            For Each Key In {"PrintBiberdaemmeLinien", "PrintBiberdaemmePunkte", "PrintBiberbau", "PrintGefaehrungen", "PrintKonflikte", "PrintMassnahmen", "PrintOtherElements", "PrintOtherData"}
                App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, "Forms.frmCreateBiberrevierkarte", Key, "0")
            Next
            Using f As New DevEx.frmCreateBiberrevierkarte(App) With {.GUID_Ort = Revier.ToString}
                f.Show()
                Dim Before = System.Windows.Forms.Application.OpenForms.Count
                Dim Texts = RunClosingMessages(Sub() Invoke(f, "FormFooter_OKButtonClick"))
                Assert.True(System.Windows.Forms.Application.OpenForms.Count > Before, String.Join(" | ", Texts))
            End Using
        Finally
            Listener.Stop()
        End Try
    End Sub

    ' Job: the FFH evaluation wizard shows the caller's selector on its settings page; a failing check keeps it open,
    ' and closing hands the selector back to the caller undisposed.
    <Fact>
    Public Sub FFHAuswertung_CheckRefuses_StaysOpen_SelectorHandedBack()
        Dim App = NewSession()
        Dim Sel As New NORNERIO.MultiBaseCS.UserControls.DevEx.FFH_Analysis_Selector With {.Application = App}
        Using f As New DevEx.frmFFHAuswertung(App, Sel, Function(w) False)
            f.Show()
            Assert.Same(f, Sel.FindForm)
            Dim e As New ComponentModel.CancelEventArgs
            Invoke(f, "WizardControl_BeforeFinish", Nothing, e)
            Assert.True(e.Cancel)
            f.Close()
            Assert.Null(Sel.Parent)
            Assert.False(Sel.IsDisposed)
        End Using
    End Sub

End Class
