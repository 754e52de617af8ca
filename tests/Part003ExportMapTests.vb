Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the module Kartenexport (page ctlExportMap, template wizard frmAssiExportMap, clsExportMap).</summary>
Public Class Part003ExportMapTests

    ''' <summary>Starts the main program on a new database as Part003Tests does; Cs is that database.</summary>
    Private Shared Function StartMain(ByRef Cs As String) As frmMain
        Dim Name = "mbcs_p003em_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' A find-point template in its own folder under the templates folder: a white 200 x 100 base map covering
    ''' 10..12 E / 50..51 N (EPSG 4326) and one red layer for species 1. The wizard preselects it.
    ''' </summary>
    Private Shared Function WriteTemplate(App As clsApplication) As String
        Dim Folder = IO.Path.Combine(App.System.TemplateDataFolder, "mbcs_test_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        Dim Base = IO.Path.Combine(Folder, "base.png")
        Using b As New Bitmap(200, 100), g = Graphics.FromImage(b)
            g.Clear(Color.White)
            Using m As New IO.MemoryStream
                b.Save(m, Drawing.Imaging.ImageFormat.Png)
                IO.File.WriteAllBytes(Base, m.ToArray)
            End Using
        End Using
        IO.File.WriteAllText(IO.Path.Combine(Folder, "base.pgw"), "0.01" & vbLf & "0" & vbLf & "0" & vbLf & "-0.01" & vbLf & "10" & vbLf & "51" & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "base.prj"), "")
        Dim Xml = IO.Path.Combine(Folder, "vorlage.xml")
        ' The base map is named as this system writes paths: GDI+ (libgdiplus) opens it itself and takes no "\".
        IO.File.WriteAllText(Xml, "<ExportMap><Titel>Testkarte</Titel><Darstellung>1</Darstellung><Bundesland>0</Bundesland>" &
            "<Grundkarte><Dateiname>" & Base.Replace("\", "/") & "</Dateiname><EPSG>4326</EPSG></Grundkarte>" &
            "<Layer><Layer_1><Bezeichnung>Art 1</Bezeichnung><Sichtbar>True</Sichtbar><Filter>tblDaten.ID_Art=1</Filter>" &
            "<Icon><Farbe R=""255"" G=""0"" B=""0"" /><Groesse>8</Groesse></Icon></Layer_1></Layer></ExportMap>")
        App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, "Assistents.frmAssiExportMap", "LastMapType", "1")
        App.NetObjects.Registry.Save34uFormSetting(App.Version.AppTitle, "Assistents.frmAssiExportMap", "LastXMLFilePath_1", Xml)
        Return Folder
    End Function

    ''' <summary>Main window on a database with the given observations (GUID, species, x, y), the template written, module Kartenexport shown.</summary>
    Private Shared Function OpenPage(ByRef Main As frmMain, ByRef Folder As String, ParamArray Rows() As (Guid, Integer, Double, Double)) As ctlExportMap
        Dim Cs As String = Nothing
        Main = StartMain(Cs)
        Main.Show()
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            For Each Row In Rows
                Using cmd As New NpgsqlCommand("INSERT INTO tblDaten (GUID_Daten, ID_Art, xWGS84, yWGS84) VALUES (@g, @a, @x, @y)", c)
                    cmd.Parameters.AddWithValue("g", Row.Item1) : cmd.Parameters.AddWithValue("a", Row.Item2)
                    cmd.Parameters.AddWithValue("x", Row.Item3) : cmd.Parameters.AddWithValue("y", Row.Item4) : cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Folder = WriteTemplate(Main.Application)
        Main.ShowModule(ShortcutBar.eModule.ExportMap)
        Return Assert.IsType(Of ctlExportMap)(Main.Page)
    End Function

    ''' <summary>Runs CreateMap, answering the template wizard (which has preselected the test template) with OK, and saves the map.</summary>
    Private Shared Function CreateAndSave(Page As ctlExportMap, IsForBeobachtungen As Boolean) As Bitmap
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.Assistents.frmAssiExportMap).FirstOrDefault(Function(x) x.Visible)
                                    If f IsNot Nothing Then Closer.Stop() : f.DialogResult = DialogResult.OK
                                End Sub
        Try
            Closer.Start()
            ' Mono's PictureBox loads the wizard's template preview through one WebClient, which the wizard's start sets
            ' twice; when the first load is still running, Mono throws where .NET cancels it. Such a start is retried.
            For Attempt = 1 To 3
                Try
                    Page.CreateMap(IsForBeobachtungen)
                    Exit For
                Catch ex As NotSupportedException When Attempt < 3
                End Try
            Next
        Finally
            Closer.Dispose()
        End Try
        Assert.True(Page.HasGeoRefImage)
        Dim MapFile = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_test_" & Guid.NewGuid.ToString("N") & ".png")
        Page.Save(MapFile)
        Dim Map = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(MapFile)))
        For Each f In IO.Directory.GetFiles(IO.Path.GetTempPath, IO.Path.GetFileNameWithoutExtension(MapFile) & ".*") : IO.File.Delete(f) : Next
        Return Map
    End Function

    Private Shared Sub Finish(Main As frmMain, Folder As String)
        Main?.Close()
        Main?.Dispose()
        If Folder IsNot Nothing Then IO.Directory.Delete(Folder, True)
    End Sub

    ' Job: the module Kartenexport opens from the main window; "Aus gesamter Datenbank" with a template chosen in
    ' the wizard draws the database's observations of the template's layer onto the base map, and the page saves
    ' the map as an image file.
    <Fact>
    Public Sub ModuleExportMap_MapFromDatabase_DrawsLayerObservations_SavesImage()
        Dim Main As frmMain = Nothing, Folder As String = Nothing
        Try
            Dim Page = OpenPage(Main, Folder, (Guid.NewGuid, 1, 11.0, 50.5), (Guid.NewGuid, 2, 10.5, 50.5))
            Assert.True(Page.Visible)
            Using Map = CreateAndSave(Page, False)
                Assert.Equal(New Size(200, 100), Map.Size)
                Assert.Equal(Color.Red.ToArgb, Map.GetPixel(100, 50).ToArgb)    ' species 1 at 11 E / 50.5 N
                Assert.Equal(Color.White.ToArgb, Map.GetPixel(50, 50).ToArgb)   ' species 2 is not in the layer
            End Using
        Finally
            Finish(Main, Folder)
        End Try
    End Sub

    ' "Aus gefilterten Beobachtungen": only the observations handed to the page (Add_Beobachtungen) are drawn;
    ' Add_Beobachtungen gives back their common species.
    <Fact>
    Public Sub MapFromObservations_DrawsOnlyTheHandedObservations()
        Dim Main As frmMain = Nothing, Folder As String = Nothing
        Dim A = Guid.NewGuid, B = Guid.NewGuid
        Try
            Dim Page = OpenPage(Main, Folder, (A, 1, 11.0, 50.5), (B, 1, 10.5, 50.5))
            Dim nArt = -1
            Assert.True(Page.Add_Beobachtungen(New List(Of clsBeobachtungData) From {New clsBeobachtungData With {.GUID_Daten = A.ToString, .ID_Art = 1}}, nArt))
            Assert.Equal(1, nArt)
            Assert.Equal(1, Page.GUIDs_Daten_Count)
            Using Map = CreateAndSave(Page, True)
                Assert.Equal(Color.Red.ToArgb, Map.GetPixel(100, 50).ToArgb)
                Assert.Equal(Color.White.ToArgb, Map.GetPixel(50, 50).ToArgb)
            End Using
        Finally
            Finish(Main, Folder)
        End Try
    End Sub

End Class
