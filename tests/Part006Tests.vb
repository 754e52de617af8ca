Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>Part 006: the map windows (NORNERIO.MultiBaseCS.MapControl), here the tile editor frmGMapEditor.</summary>
Public Class Part006Tests

    Private Shared Function Find(Of T As Control)(f As Form, Name As String) As T
        Return CType(f.Controls.Find(Name, True).Single(), T)
    End Function

    ' Rule: an export without an output file writes nothing, tells the user (one message) and gives the buttons back.
    <Fact>
    Public Sub Export_WithoutOutputFile_TellsTheUserAndFreesTheButtons()
        Dim Messages As Integer = 0
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
            f.Application = New clsApplication
            f.Show()
            Application.DoEvents()
            CObj(Find(Of Control)(f, "txtExportFile")).Value = ""
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       Messages += 1
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            Find(Of Button)(f, "cmdExportData").PerformClick()
            t.Stop()
            Assert.Equal(1, Messages)
            Assert.True(Find(Of Button)(f, "cmdExportData").Visible)
            Assert.True(Find(Of Button)(f, "cmdImportData").Enabled)
            Assert.False(Find(Of Button)(f, "cmdExportData_Cancel").Visible)
        End Using
    End Sub

    ' Job: a tile file (.sdf, written as the export writes it) is read back by the import: counted, then read row by row.
    <Fact>
    Public Sub Import_TileFile_ReadsEveryTileOfTheFile()
        Dim SdfFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "p006_" & Guid.NewGuid().ToString("N") & ".sdf")
        Dim App As New clsApplication
        With App.NetObjects.Access
            Assert.True(.CreateDatabase(SdfFile, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact))
            Dim Conn As Data.SqlServerCe.SqlCeConnection = .ConnectDatabase(SdfFile, "", True, False)
            .Execute(Conn, "CREATE TABLE Tiles(ID int,Type int,Zoom int,X int,Y int,Tile ntext,InsertDate datetime)", 0, Nothing)
            For i As Integer = 1 To 2
                .Execute(Conn, "INSERT INTO Tiles (ID,Type,Zoom,X,Y,Tile,InsertDate) VALUES (" & i & ",5,3,4," & i & ",'AQID','6/1/2024 10:00:00')", 0, Nothing)
            Next
            Conn.Close()
        End With
        Dim Messages As Integer = 0
        Using f As New NORNERIO.MultiBaseCS.MapControl.frmGMapEditor, t As New Timer With {.Interval = 200}
            f.Application = App
            f.Show()
            Application.DoEvents()
            CObj(Find(Of Control)(f, "txtImportFile")).Value = SdfFile
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox)).ToList()
                                       Messages += 1
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            Find(Of Button)(f, "cmdImportData").PerformClick()
            t.Stop()
            Assert.Equal(1, Messages)
            Dim Progress As ToolStripProgressBar = f.GetType().GetProperty("pgrStatus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
            Assert.Equal(2, Progress.Maximum)
            Assert.Equal(2, Progress.Value)
        End Using
    End Sub

End Class
