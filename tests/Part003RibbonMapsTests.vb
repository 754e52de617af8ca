' Drives the main window's map, file, import and correction-list pages through their ribbon and
' menu commands, then checks layers, rows and table counts in a PostgreSQL test database. Each
' test starts the window with Part003NavigationTests.Start, shows it, switches page with
' Menu_Clicked and runs a command. The tests that seed data pass Cs to Start, and later Execute
' and Count calls use it as the connection string. A command that opens a modal dialog is wrapped
' in Answering, whose timer must be running before the command blocks. Finally blocks close and
' dispose the window and delete the temporary folders.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the main window's tabs Karte, WebTile-Karte, Bilder &amp; Dokumente, Importe and Korrekturliste,
''' the navigator's "Beobachtungen in Karte anzeigen" and the places page's "In Übersichtskarte zeigen".</summary>
Public Class Part003RibbonMapsTests

    ''' <summary>
    ''' CType between two enums converts the underlying number, so each eMapsFilesCommand value must
    ''' equal the eMenuConstants value that RunRibbonCommand expects.
    ''' </summary>
    Private Shared Function Command(c As frmMain.eMapsFilesCommand) As eMenuConstants
        Return CType(c, eMenuConstants)
    End Function

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The table name is concatenated into the SQL, so only fixed names are passed. PostgreSQL
    ''' returns COUNT(*) as bigint, hence CLng and the 0L/1L comparisons.
    ''' </summary>
    Private Shared Function Count(Cs As String, Table As String) As Long
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM " & Table, c)
                Return CLng(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>Runs a job and answers the modal windows it opens: a file dialog gets the file name and Open, a task
    ''' dialog its "Ja" (else its first button), any other window is closed. Returns the windows' titles.</summary>
    Friend Shared Function Answering(FileName As String, Job As Action) As List(Of String)
        ' One entry is added per tick that finds a modal window, so a dialog that survives a tick
        ' can be listed twice.
        Dim Seen As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread. While Job is blocked inside a dialog, that
        ' dialog's message loop keeps the ticks coming.
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    ' LastOrDefault takes the most recently opened visible modal
                                    ' form, which is the innermost dialog when dialogs are nested.
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Exit Sub
                                    ' For forms that are not task dialogs, TryCast with ?. gives
                                    ' Nothing, which adds an empty string to the entry.
                                    Seen.Add(f.GetType.Name & ": " & f.Text & " " & TryCast(f, NORNERIO.Standard.Controls.DevEx.frmTaskDialog)?.Hauptanweisung)
                                    ' GetField returns Nothing when the form type has no
                                    ' non-public "owner" field, and ?. then yields Nothing, which
                                    ' fails the TypeOf test below.
                                    Dim Owner = f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                                    If TypeOf Owner Is FileDialog Then
                                        TestDb.OpenInFileDialog(Owner, FileName)
                                        Exit Sub
                                    End If
                                    Dim Buttons = Descendants(f).OfType(Of Button).ToList
                                    ' "&Ja" is compared with its ampersand, while OK is compared
                                    ' with ampersands removed. If neither button exists, the
                                    ' window is closed instead.
                                    Dim Yes = If(Buttons.FirstOrDefault(Function(b) b.Text = "&Ja"), Buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK"))
                                    If Yes IsNot Nothing Then Yes.PerformClick() Else f.Close()
                                End Sub
        ' The timer is started before Job because Job returns only after its dialogs close.
        ' Disposing it in Finally stops the ticks even when an assertion inside Job throws.
        Try
            Answer.Start()
            Job()
        Finally
            Answer.Dispose()
        End Try
        Return Seen
    End Function

    ''' <summary>
    ''' Recursive and lazy, this yields each child followed by all of its own descendants, depth
    ''' first.
    ''' </summary>
    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ''' <summary>A point shapefile (WGS 84, or ETRS89 / UTM 32N near the same place, with .prj) written with NetTopologySuite, in a
    ''' folder whose name has capital letters (as ~/Desktop).</summary>
    Friend Shared Function WriteShapefile(Optional Utm As Boolean = False) As String
        ' The GUID keeps folders from repeated or parallel runs apart.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "P003Maps_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Factory As New NetTopologySuite.Geometries.GeometryFactory
        Dim Features As New List(Of NetTopologySuite.Features.IFeature)
        ' This makes three points, e.g. at 13.40, 13.41 and 13.42 E on 52.5 N, or eastings 500000,
        ' 500700 and 501400 on northing 5818000 in UTM.
        For i = 0 To 2
            Features.Add(New NetTopologySuite.Features.Feature(Factory.CreatePoint(If(Utm, New NetTopologySuite.Geometries.Coordinate(500000 + i * 700, 5818000), New NetTopologySuite.Geometries.Coordinate(13.4 + i * 0.01, 52.5))),
                                                                New NetTopologySuite.Features.AttributesTable From {{"Name", "Punkt " & i}}))
        Next
        Dim FileName = IO.Path.Combine(Folder, "teiche.shp")
        ' The EPSG code 25832 or 4326 becomes the ESRI projection text written as the .prj beside
        ' teiche.shp.
        NetTopologySuite.IO.Esri.Shapefile.WriteAllFeatures(Features, FileName, DotSpatial.Projections.ProjectionInfo.FromEpsgCode(If(Utm, 25832, 4326)).ToEsriString())
        Return FileName
    End Function

    ' Job: the Karte tab's "Shape-Datei hinzufügen" adds the shapefile the user picks to the map as a layer with its points.
    <Fact>
    Public Sub Karte_AddShapeFile_AddsLayer()
        Dim Main = Part003NavigationTests.Start()
        Dim FileName = WriteShapefile()
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Karte)
            Dim Map = Assert.IsType(Of GMapMap)(Main.Page)
            Assert.Equal("Karte", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
            ' The assertion runs inside the job, so a false result from RunRibbonCommand fails the
            ' test through Answering.
            Dim Seen = Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(frmMain.eMapsFilesCommand.Karte_Add_ShapeFile))))
            Assert.Equal(1, Map.MapLayers.Count)
            ' All three points from WriteShapefile are expected in the single layer.
            Assert.Equal(3, Map.NumLayerFeatures(Map.MapLayers.Layer(0).Key))
        Finally
            Main.Close()
            Main.Dispose()
            ' Deletes the whole temporary folder, including the shapefile's companion files.
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: the WebTile-Karte tab's "Geodaten hinzufügen" adds the shapefile the user picks as a layer; its project is
    ' saved with that layer.
    <Fact>
    Public Sub WebTileKarte_AddGeodaten_AddsLayer()
        Dim Main = Part003NavigationTests.Start()
        Dim FileName = WriteShapefile()
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_WebTileKarte)
            Dim Map = Assert.IsType(Of MapView)(Main.Page)
            ' Saving the project is disabled while the map has no layer, and becomes enabled once
            ' the layer is added.
            Assert.False(Part003RibbonTests.RibbonItem(Main, Command(frmMain.eMapsFilesCommand.WebTileKarte_Projekt_Speichern)).Enabled)
            Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(frmMain.eMapsFilesCommand.WebTileKarte_Add_Geodaten))))
            Assert.Equal(1, Map.MapLayers.Count)
            Assert.True(Part003RibbonTests.RibbonItem(Main, Command(frmMain.eMapsFilesCommand.WebTileKarte_Projekt_Speichern)).Enabled)
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(IO.Path.GetDirectoryName(FileName), True)
        End Try
    End Sub

    ' Job: the Bilder & Dokumente tab's "Dateien hinzufügen" stores the file the user picks as a file record, listed on the page.
    <Fact>
    Public Sub FileManager_AddNewFiles_StoresFile()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "p003files_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim FileName = IO.Path.Combine(Folder, "teich.png")
        ' An 8 x 8 PNG is written into the same folder that is then set as PicturePath.
        Using Picture As New Bitmap(8, 8) : Picture.Save(FileName, Drawing.Imaging.ImageFormat.Png) : End Using
        Try
            Main.Show()
            ' Set before the page is opened.
            Main.Application.Parameter.PicturePath.ParameterValue = Folder
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_FileManager)
            Dim Page = Assert.IsType(Of FileManager)(Main.Page)
            ' The test relies on tblFiles being empty at the start, so exactly one row can be
            ' attributed to the command.
            Assert.Equal(0L, Count(Cs, "tblFiles"))
            Answering(FileName, Sub() Assert.True(Main.RunRibbonCommand(Command(frmMain.eMapsFilesCommand.FileManager_AddNewFiles))))
            Assert.Equal(1L, Count(Cs, "tblFiles"))
            Assert.Equal(1, Page.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the Importe tab's "Import löschen" deletes the selected import (after the user's yes) with its observations.
    <Fact>
    Public Sub Importe_Delete_RemovesImport()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Import = Guid.NewGuid
        ' @p0 is the import GUID, @p1 its date and @p2 the observation GUID. The observation
        ' points back to the import through GUID_Import, so deleting the import should remove it
        ' as well.
        Execute(Cs, "INSERT INTO tblImporte (GUID_Import, DateImport, FileName, ID_Importtyp) VALUES (@p0, @p1, 'arten.xlsx', 6);" &
                    "INSERT INTO tblDaten (GUID_Daten, ID_Art, GUID_Import) VALUES (@p2, 1, @p0)", Import, Date.Now, Guid.NewGuid)
        Main.Application.User.UserGroup = eUserGroup.DatenbankAdmin_4   ' a guest may delete no import
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Importe)
            Dim Page = Assert.IsType(Of DevEx.Importe_List)(Main.Page)
            ' The seeded import is the only row, so row 0 is selected for the delete command.
            Assert.True(CType(Page.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.DevEx.GridEx).SelectRow(0))
            ' No file dialog is expected, so the file name is empty and only the confirmation is
            ' answered.
            Dim Seen = Answering("", Sub() Assert.True(Main.RunRibbonCommand(Command(frmMain.eMapsFilesCommand.Importe_Delete))))
            ' On failure, the message lists the dialogs that appeared.
            Assert.True(Count(Cs, "tblImporte") = 0, String.Join(" / ", Seen))
            ' A zero count shows that the linked observation went with the import.
            Assert.Equal(0L, Count(Cs, "tblDaten"))
            Assert.Equal(0, Page.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the Korrekturliste tab's status filter "Offen" lists only the open correction entries; "Filter entfernen" all again.
    <Fact>
    Public Sub KorrekturElemente_StatusFilter_ListsOpenEntries()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        ' Two entries with status 0 and status 2 share one creation date. The assertions expect
        ' exactly one of them to pass the Offen filter.
        Execute(Cs, "INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, ID_Status, KorrekturInfo, Date_Create, ID_Owner) VALUES (@p0, 0, 'Art prüfen', @p2, 0), (@p1, 2, 'Datum korrigiert', @p2, 0)",
                Guid.NewGuid, Guid.NewGuid, Date.Now)
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_KorrekturElemente)
            Dim Page = Assert.IsType(Of DevEx.KorrekturElemente_List)(Main.Page)
            Assert.Equal(2, Page.NumRows)
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_KorrekturElemente_Filter_Offen))
            Assert.Equal(1, Page.NumRows)
            ' The filter button stays pressed while its filter is active.
            Assert.True(CType(Part003RibbonTests.RibbonItem(Main, eMenuConstants.cMenu_KorrekturElemente_Filter_Offen), DevExpress.XtraBars.BarButtonItem).Down)
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_KorrekturElemente_Filter_Clear))
            Assert.Equal(2, Page.NumRows)
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the navigator's "Beobachtungen in Karte anzeigen" (current filter, target Karte) draws the Liste's observations
    ' as a layer of the map.
    <Fact>
    Public Sub Navigator_ShowInMap_DrawsListInKarte()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Try
            Main.Show()
            Part003NavigationTests.SaveObservations(Main, Cs, 2)
            ' Gives every saved observation the same coordinates, so both can be drawn on the map.
            Execute(Cs, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5")
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Liste)
            Dim Liste = Assert.IsType(Of ctlListe)(Main.Page)
            Part003ListeTests.CountDone(Liste)
            ' The Liste is filtered again, and row counting is awaited once more before the two
            ' rows are checked.
            Liste.SetFilter(clsBeobachtungenList.eFilterModus.Last_Beobachtungen, "")
            Part003ListeTests.CountDone(Liste)
            Assert.Equal(2, Liste.NumRows)
            Dim Buttons = Descendants(Main.Navigator).OfType(Of ShortcutBarButtons).First
            ' The target module decides which map the "Aktueller Filter" entry draws into.
            Buttons.Zielmodul = ShortcutBar.eModule.Karte
            Dim ShowInMap = CType(Buttons.Controls.Find("cmdShowInMap", True)(0), Control)
            ShowInMap.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Aktueller Filter").PerformClick()
            Dim Map = Assert.IsType(Of GMapMap)(Main.Page)
            Assert.Equal(1, Map.MapLayers.Count)
            Assert.Equal(2, Map.NumLayerFeatures(Map.MapLayers.Layer(0).Key))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the places page's "In Übersichtskarte zeigen" shows the selected place as a layer with its marker in the Karte.
    <Fact>
    Public Sub Orte_ShowInOverviewMap_AddsPlaceLayer()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        ' The ring is closed by repeating its first coordinate (13.4, 52.5) as its last, which
        ' NetTopologySuite requires for a polygon.
        Dim Poly = New NetTopologySuite.Geometries.GeometryFactory().CreatePolygon({New NetTopologySuite.Geometries.Coordinate(13.4, 52.5), New NetTopologySuite.Geometries.Coordinate(13.41, 52.5), New NetTopologySuite.Geometries.Coordinate(13.41, 52.51), New NetTopologySuite.Geometries.Coordinate(13.4, 52.5)})
        ' @p1 holds the polygon as WKB bytes, and xWGS84/yWGS84 (13.405, 52.505) lie inside it.
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, Flag_Visible, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84, WKB) VALUES (@p0, 'Teich am Wald', 0, 1, 0, 0, 3, 13.405, 52.505, @p1)",
                Guid.NewGuid, New NetTopologySuite.IO.WKBWriter().Write(Poly))
        Try
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_OrteGebiete)
            Dim Page = Assert.IsType(Of ctlOrteUndGebiete)(Main.Page)
            ' Switching to the list view and refreshing fills the Gebiete_List grid that holds the
            ' context menu.
            Page.DisplayType = eOrteDisplayType.List
            Page.RefreshList()
            Dim List = Page.Controls.Find("Gebiete_List", True)(0)
            Dim Grid = CType(List.Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
            ' The seeded place is the only record, and the context menu acts on the selected one.
            Grid.Table.Records(0).SetSelected(True)
            Dim Item = Grid.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "In Übersichtskarte zeigen")
            Item.PerformClick()
            For i = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next   ' as on screen: the new map page loads and paints
            Dim Map = Assert.IsType(Of GMapMap)(Main.Page)
            Assert.Equal(1, Map.MapLayers.Count)
            ' The layer takes its caption from the place's Ortsbezeichnung.
            Assert.Equal("Teich am Wald", Map.MapLayers.Layer(0).Caption)
            Assert.Equal(1, Map.NumLayerFeatures(Map.MapLayers.Layer(0).Key))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
