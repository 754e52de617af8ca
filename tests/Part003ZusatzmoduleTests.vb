Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>
''' Part 003/009: the add-on modules page (Erweiterungen). Its list (Zusatzmodule) and frame (ctlZusatzmodule)
''' are not yet in the build; this covers the documentation view the page hosts.
''' </summary>
Public Class Part003ZusatzmoduleTests

    ''' <summary>Starts the program on a new PostgreSQL database as Part003EingabeTests does.</summary>
    Private Shared Function Start(ByRef Cs As String, ByRef App As clsApplication) As frmMain
        Dim Name = "mbcs_p003z_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, Name)
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                App = New clsApplication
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

    ' Job: the documentation view of the add-on modules page lists the documentation entries of a place.
    <Fact>
    Public Sub Dokumentation_ShowsEntriesOfPlace()
        Dim Cs As String = "", App As clsApplication = Nothing
        Dim Main = Start(Cs, App)
        Dim Place = Guid.NewGuid, Other = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich am Wald', 0, 0, 0, 1);" &
                                           "INSERT INTO tblGeometrieTimeLine (GUID_GeometrieTimeLine, GUID_Ort, Beschreibung, Datum) VALUES (@t1, @o, 'Entlandung', '2024-03-01'), (@t2, @x, 'Anderswo', '2024-04-01')", c)
                cmd.Parameters.AddWithValue("o", Place) : cmd.Parameters.AddWithValue("x", Other)
                cmd.Parameters.AddWithValue("t1", Guid.NewGuid) : cmd.Parameters.AddWithValue("t2", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Try
            Using Doku As New Zusatzmodule_Dokumentation With {.Application = App}
                Doku.GUID_Ort = Place.ToString
                Doku.FillGrid(True)
                Dim Grid = CType(Doku.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
                Dim Rows = Grid.Table.Records.Cast(Of Syncfusion.Grouping.Record).Select(Function(r) CStr(r.Item("Beschreibung"))).ToArray
                Assert.Equal({"Entlandung"}, Rows)
            End Using
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
