Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003 module page Orte und Gebiete (ctlOrteUndGebiete) in the main window, on a small PostgreSQL project database.</summary>
Public Class Part003OrteTests

    Private Shared Function StartMain(ByRef Cs As String) As NORNERIO.MultiBaseCS.Forms.frmMain
        Dim Name = "mbcs_p003g_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim ErrorMsg As String = ""
        Dim Db As New clsApplication
        Db.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(Db.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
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
                Return NORNERIO.MultiBaseCS.Forms.clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    ' Job: the module Orte opens from the main window and its list shows the places of the project database.
    <Fact>
    Public Sub MainWindow_ModuleOrte_ListsPlaces()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Try
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1)", c)
                    cmd.Parameters.AddWithValue("o", Guid.NewGuid) : cmd.ExecuteNonQuery()
                End Using
            End Using
            Main.Show()
            Main.ShowModule(ShortcutBar.eModule.Orte)
            Dim Page = Assert.IsType(Of NORNERIO.MultiBaseCS.Forms.ctlOrteUndGebiete)(Main.Page)
            Page.DisplayType = clsEnums.eOrteDisplayType.List
            Page.RefreshList()
            Dim List = Page.Controls.Find("Gebiete_List", True)(0)
            Dim Grid = CType(List.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            Assert.Contains("Teich am Wald", Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Ortsbezeichnung"))))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the search for spatially identical places (frmSearchIdenticalOrte, started by the Orte page) finds the place with the same polygon and not the other.
    <Fact>
    Public Sub SearchIdenticalOrte_FindsPlaceWithSamePolygon()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Try
            Dim App = Main.Application
            Dim Wkt As New NetTopologySuite.IO.WKTReader
            Dim Store = Function(Name As String, Poly As String)
                            Dim O As New clsOrt(App, "", False)
                            O.Ortsbezeichnung = Name
                            O.SetNewGeometry(Wkt.Read(Poly), 4326)
                            Assert.True(O.Store())
                            Return O.GUID_Ort
                        End Function
            Dim Square = "POLYGON((10 50, 10.01 50, 10.01 50.01, 10 50.01, 10 50))"
            Dim A = Store("Teich A", Square)
            Store("Teich B", Square)
            Store("Wiese", "POLYGON((11 51, 11.01 51, 11.01 51.01, 11 51.01, 11 51))")
            Using F As New NORNERIO.MultiBaseCS.Forms.frmSearchIdenticalOrte(App)
                F.GUIDs_Ort = New List(Of String) From {A}
                Assert.True(F.SearchOrte(clsEnums.eSearchSpatialOrte.Identical))
                Dim Grid = CType(F.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
                Assert.Equal({"Teich B"}, Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(x) CStr(x.Item("Ortsbezeichnung_Identical"))).ToArray)
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
