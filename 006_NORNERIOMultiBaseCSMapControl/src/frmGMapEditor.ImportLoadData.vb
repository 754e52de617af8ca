' Fills the map tile cache from two sources: the Tiles table of a chosen import database file, and
' tiles downloaded through a GMap.NET provider for a coordinate box at one zoom level. Both runs
' execute on the UI thread, stepping pgrStatus once per item and calling Application.DoEvents so
' the shared cancel handler can switch _WorkStatus to CancelQuery, which the loops check before
' each item. _WorkStatus goes from NoWork to InProgress, possibly to CancelQuery, and back to
' NoWork on every exit, where the buttons are re-enabled. Every stored tile is handed to
' ImportTileToDB.
Imports System.Data.SQLite
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports DotSpatial.Data
Imports GMap.NET.Internals

Partial Public Class frmGMapEditor
    Inherits KryptonForm
    ''' <summary>
    ''' Opens the file named in txtImportFile as a SQL Server CE connection through the
    ''' application's Access helper, then reads its Tiles table in ID order, at most 1000 rows per
    ''' query. Each query starts after the highest ID already seen, so no row is read twice, and the
    ''' loop ends when a query returns no data set or no rows.
    ''' </summary>
    Private Sub ImportData()
        Dim Connection As SqlCeConnection = Nothing
        Dim DataSet As DataSet
        Dim File As String = Me.txtImportFile.Value

        Dim InsertDate As Date?
        Dim LastID As Integer = 0
        Dim RecordCount As Integer

        Try
            ' A missing file ends the run here; the Finally block below still runs on this Exit
            ' Sub, so the same reset happens again there.
            If Not System.IO.File.Exists(File) Then
                MessageBox.Show("Bitte wählen Sie eine Importdatei für den Import aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cmdExportData.Enabled = True
                Me.cmdImportData.Enabled = True
                Me.cmdLoadData.Enabled = True
                Me.cmdImportData_Cancel.Visible = False
                Me.cmdImportData.Visible = True
                Me.pgrStatus.Visible = False
                Me.ShowStatus("")
                Me._WorkStatus = eWorkStatus.NoWork
                FillPropertys()
                Exit Sub
            End If

            ' The path is stored only once the file is known to exist, so a missing path never
            ' replaces the stored setting.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtImportFile", Me.txtImportFile.Value)

            Connection = _App.NetObjects.Access.ConnectDataBase_File(Me.txtImportFile.Value)
            If Connection Is Nothing Then
                MessageBox.Show("Die Importdatei konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cmdExportData.Enabled = True
                Me.cmdImportData.Enabled = True
                Me.cmdLoadData.Enabled = True
                Me.cmdImportData_Cancel.Visible = False
                Me.cmdImportData.Visible = True
                Me.pgrStatus.Visible = False
                Me.ShowStatus("")
                Me._WorkStatus = eWorkStatus.NoWork
                FillPropertys()
                Exit Sub
            End If

            Connection.Open()

            ' The count covers every row, including rows the filter below skips, and the bar steps
            ' once per row read, so a full run steps it exactly to Maximum.
            RecordCount = _App.NetObjects.Access.DCount(Connection, "*", "Tiles")

            With Me.pgrStatus
                .Minimum = 0
                .Maximum = RecordCount
                .Value = 0
                .Step = 1
                .Visible = True
            End With


            Dim MapType As Integer
            Dim Zoom As Integer
            Dim X As Integer
            Dim Y As Integer
            Dim Tile() As Byte
            Dim DataRow As DataRow

            Me.ShowStatus("Kartendaten werden importiert... Bitte warten...")
            Do
                ' Keyset paging: with IDs 1 to 2500, the first query (ID > 0) returns 1 to 1000,
                ' LastID becomes 1000, and the next query starts at 1001. Gaps in the IDs do not
                ' matter because the condition is ID > LastID, not an offset.
                DataSet = _App.NetObjects.Access.GetDataSet(Connection, "SELECT TOP (1000) * FROM Tiles WHERE ID > " & LastID & " ORDER BY ID")
                If DataSet Is Nothing Then Exit Do
                If DataSet.Tables(0).Rows.Count = 0 Then Exit Do

                For Each DataRow In DataSet.Tables(0).Rows
                    ' The flag can only change while DoEvents runs the cancel handler, so a cancel
                    ' takes effect at the next row, not in the middle of one.
                    If Me._WorkStatus = eWorkStatus.CancelQuery Then
                        Me.cmdExportData.Enabled = True
                        Me.cmdImportData.Enabled = True
                        Me.cmdLoadData.Enabled = True
                        Me.cmdImportData_Cancel.Visible = False
                        Me.cmdImportData.Visible = True
                        Me.pgrStatus.Visible = False
                        Me.ShowStatus("")
                        Me._WorkStatus = eWorkStatus.NoWork
                        FillPropertys()
                        Exit Sub
                    End If

                    ' LastID is taken from every row, imported or not, so the next page begins
                    ' after the highest ID of this page.
                    LastID = DataRow("ID")

                    Me.pgrStatus.PerformStep()
                    System.Windows.Forms.Application.DoEvents()

                    ' An unparsable InsertDate becomes Nothing and is passed on to ImportTileToDB
                    ' as an empty nullable date.
                    If IsDate(DataRow("InsertDate")) Then
                        InsertDate = CDate(DataRow("InsertDate"))
                    Else
                        InsertDate = Nothing
                    End If

                    If IsNumeric(DataRow("Type")) Then
                        MapType = CInt(DataRow("Type"))
                    Else
                        MapType = 0
                    End If

                    If IsNumeric(DataRow("Zoom")) Then
                        Zoom = CInt(DataRow("Zoom"))
                    Else
                        Zoom = 0
                    End If

                    If IsNumeric(DataRow("X")) Then
                        X = CInt(DataRow("X"))
                    Else
                        X = -1
                    End If

                    If IsNumeric(DataRow("Y")) Then
                        Y = CInt(DataRow("Y"))
                    Else
                        Y = -1
                    End If

                    ' Non-numeric fields were set to 0 (X and Y to -1) above, so such rows land here
                    ' and are not imported. A row is imported only when Zoom and Type are above 0
                    ' and X and Y are 0 or above.
                    If Zoom > 0 And MapType > 0 And X >= 0 And Y >= 0 Then
                        ' The Tile column goes through StringToByteArray before storing; the final
                        ' True is the same value LoadData passes when the OLE DB cache connection
                        ' is open.
                        Tile = NORNERIO.Standard.Components.clsGlobalFunctions.StringToByteArray(DataRow("Tile"))
                        Me.ImportTileToDB(MapType, Zoom, X, Y, Tile, InsertDate, True)
                    End If
                Next
            Loop

            Me.pgrStatus.Visible = False
            Me.ShowStatus("")

            MessageBox.Show("Der Import wurde erfolgreich abgeschlossen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch Exception As Exception
            Me.pgrStatus.Visible = False
            Me.ShowStatus("")
            MessageBox.Show("Der Import wurde mit einem Fehler beendet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Finally runs on every exit from the Try, including the early Exit Sub branches and
            ' cancellation, so the connection is disposed and the buttons, progress bar and
            ' _WorkStatus are reset on each path.
            If Connection IsNot Nothing Then Connection.Dispose()
            Me.pgrStatus.Visible = False
            Me.ShowStatus("")
            Me.cmdExportData.Enabled = True
            Me.cmdImportData.Enabled = True
            Me.cmdLoadData.Enabled = True
            Me.cmdImportData_Cancel.Visible = False
            Me.cmdImportData.Visible = True
            Me.pgrStatus.Visible = False
            Me.ShowStatus("")
            Me._WorkStatus = eWorkStatus.NoWork
            FillPropertys()
        End Try
    End Sub

    ''' <summary>
    ''' Starts only from NoWork; because LoadData pumps messages with DoEvents, the state check plus
    ''' the disabled and hidden buttons keep a second click from starting a nested run.
    ''' </summary>
    Private Sub cmdLoadData_Click(sender As Object, e As EventArgs) Handles cmdLoadData.Click
        If Me._WorkStatus <> eWorkStatus.NoWork Then Exit Sub

        Me._WorkStatus = eWorkStatus.InProgress
        Me.cmdExportData.Enabled = False
        Me.cmdImportData.Enabled = False
        Me.cmdLoadData.Enabled = False
        Me.cmdLoadData_Cancel.Visible = True
        Me.cmdLoadData.Visible = False

        Call LoadData()
    End Sub

    ''' <summary>
    ''' Downloads every tile inside a coordinate box at one zoom level from the chosen provider and
    ''' stores it in whichever cache connection is open. It validates the input, converts the box to
    ''' an inclusive tile range with GetTileBounds, builds a list of tiles to skip according to the
    ''' load option, then fetches each remaining tile in X-then-Y order.
    ''' </summary>
    Private Sub LoadData()
        Dim DataSet As DataSet
        Dim LastPoint As Integer = 0
        Dim X1 As Double = -9999
        Dim Y1 As Double = -9999
        Dim X2 As Double = -9999
        Dim Y2 As Double = -9999
        Dim Point1 As New GPoint
        Dim Point2 As New GPoint
        Dim PointT As New GPoint
        Dim GMapProvider As GMapProvider = Nothing
        Dim Tiles As New List(Of String)
        Dim TilesExist As New List(Of String)
        Dim KeyExist As Boolean

        Try
            ' The inputs are written to the registry before any validation, so values that are
            ' rejected below are stored as well.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_xMax", Me.txtLoadData_xMax.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_xMin", Me.txtLoadData_xMin.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_yMax", Me.txtLoadData_yMax.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_yMin", Me.txtLoadData_yMin.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboLoadData_Layer", Me.cboLoadData_Layer.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboLoadData_ZoomStep", Me.cboLoadData_ZoomStep.Value)

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtMaxAlterKachel", Me.txtMaxAlterKachel.Value)
            ' Stored codes for optLoadTiles: 1 means all tiles, 2 means by age, 3 means only
            ' missing tiles.
            If Me.optLoadTiles_Age.Checked Then _
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "optLoadTiles", CStr(2))
            If Me.optLoadTiles_All.Checked Then _
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "optLoadTiles", CStr(1))
            If Me.optLoadTiles_New.Checked Then _
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "optLoadTiles", CStr(3))

            ' The age is checked here because it is later concatenated into the SQL text and, for
            ' SQLite, converted with CDbl.
            If Me.optLoadTiles_Age.Checked And Not IsNumeric(Me.txtMaxAlterKachel.Value) Then
                MessageBox.Show("Bitte geben Sie ein maximales Kachelalter für den Austausch an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cmdExportData.Enabled = True
                Me.cmdImportData.Enabled = True
                Me.cmdLoadData.Enabled = True
                Me.cmdLoadData_Cancel.Visible = False
                Me.cmdLoadData.Visible = True
                Me.pgrStatus.Visible = False
                Me.ShowStatus("")
                Me._WorkStatus = eWorkStatus.NoWork
                Exit Sub
            End If

            ' Non-numeric fields keep the sentinel -9999. Dots are replaced with commas before
            ' CDbl, which uses the current culture, so "48.137" becomes "48,137" and parses where
            ' the comma is the decimal separator.
            If IsNumeric(Me.txtLoadData_xMin.Value) Then X1 = CDbl(Me.txtLoadData_xMin.Value.Replace(".", ","))
            If IsNumeric(Me.txtLoadData_yMin.Value) Then Y1 = CDbl(Me.txtLoadData_yMin.Value.Replace(".", ","))
            If IsNumeric(Me.txtLoadData_xMax.Value) Then X2 = CDbl(Me.txtLoadData_xMax.Value.Replace(".", ","))
            If IsNumeric(Me.txtLoadData_yMax.Value) Then Y2 = CDbl(Me.txtLoadData_yMax.Value.Replace(".", ","))

            ' X values must lie between -90 and 90 and Y values between -180 and 180, the latitude
            ' and longitude ranges; anything outside becomes the sentinel.
            If X1 < -90 Or X1 > 90 Then X1 = -9999
            If X2 < -90 Or X2 > 90 Then X2 = -9999
            If Y1 < -180 Or Y1 > 180 Then Y1 = -9999
            If Y2 < -180 Or Y2 > 180 Then Y2 = -9999

            ' A reversed pair is rejected rather than swapped: xMin 50 with xMax 48 sets X1 to
            ' -9999, and the check below stops the run. Equal minimum and maximum values pass.
            If X1 > X2 Then X1 = -9999
            If Y1 > Y2 Then Y1 = -9999

            ' -9999 lies outside both allowed ranges, so after the checks above it can only mean a
            ' missing or invalid value.
            If X1 = -9999 Or Y1 = -9999 Or X2 = -9999 Or Y2 = -9999 Then
                MessageBox.Show("Bitte wählen Sie einen gültigen Bereich für den Import aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cmdExportData.Enabled = True
                Me.cmdImportData.Enabled = True
                Me.cmdLoadData.Enabled = True
                Me.cmdLoadData_Cancel.Visible = False
                Me.cmdLoadData.Visible = True
                Me.pgrStatus.Visible = False
                Me.ShowStatus("")
                Me._WorkStatus = eWorkStatus.NoWork
                Exit Sub
            End If

            ' The combo value is compared with each provider's DbId as text; the loop does not
            ' stop at the first match, so if several providers share a DbId the last one in
            ' _ValidMaps is used.
            For Each Provider As GMapProvider In _ValidMaps
                If Provider.DbId.ToString = Me.cboLoadData_Layer.Value Then
                    GMapProvider = Provider
                End If
            Next

            If GMapProvider Is Nothing Then
                MessageBox.Show("Bitte wählen Sie einen Kartenlayer für den Import aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cmdExportData.Enabled = True
                Me.cmdImportData.Enabled = True
                Me.cmdLoadData.Enabled = True
                Me.cmdLoadData_Cancel.Visible = False
                Me.cmdLoadData.Visible = True
                Me.pgrStatus.Visible = False
                Me.ShowStatus("")
                Me._WorkStatus = eWorkStatus.NoWork
                Exit Sub
            End If

            Dim Zoom As Integer = 0
            ' A non-numeric entry or "0" leaves Zoom at 0, which the next check rejects.
            If IsNumeric(Me.cboLoadData_ZoomStep.Value) Then Zoom = CInt(Me.cboLoadData_ZoomStep.Value)

            If Zoom = 0 Then
                MessageBox.Show("Bitte wählen Sie eine Zoomstufe für den Import aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.cmdExportData.Enabled = True
                Me.cmdImportData.Enabled = True
                Me.cmdLoadData.Enabled = True
                Me.cmdLoadData_Cancel.Visible = False
                Me.cmdLoadData.Visible = True
                Me.pgrStatus.Visible = False
                Me.ShowStatus("")
                Me._WorkStatus = eWorkStatus.NoWork
                Exit Sub
            End If

            LastPoint = 0
            ' This first GetTileBounds call only sizes the progress bar. The range is inclusive on
            ' both axes: Point1 (10,20) and Point2 (12,23) give 3 × 4 = 12 tiles. If it returns
            ' False, the maximum stays 0.
            If GetTileBounds(X1, Y1, X2, Y2, Zoom, GMapProvider, Point1, Point2) Then
                LastPoint = ((Point2.X - Point1.X + 1) * (Point2.Y - Point1.Y + 1))
            End If

            With Me.pgrStatus
                .Minimum = 0
                .Maximum = LastPoint
                .Value = 0
                .Step = 1
                .Visible = True
            End With

            ' The same call is repeated with the same arguments; if it returns False, no tile is
            ' fetched and only the completion message follows.
            If GetTileBounds(X1, Y1, X2, Y2, Zoom, GMapProvider, Point1, Point2) Then
                Tiles.Clear()

                ' Tiles holds the "X-Y" keys to skip. By age, it holds cached tiles no older than
                ' the limit, so older ones are downloaded again. Only missing tiles: it holds
                ' every cached tile in the box. All: it stays empty, so every tile is fetched.
                If Me.optLoadTiles_Age.Checked Then
                    ' The OLE DB cache is used when both connections exist. Its table and age test
                    ' (DATEDIFF in days against InsertDate) differ from the SQLite query below.
                    If Not _OLEDBConnectionGMAP Is Nothing Then
                        DataSet = _App.NetObjects.Access.GetDataSet(_OLEDBConnectionGMAP, "SELECT X,Y FROM GMapNETcache WHERE (X >= " & Point1.X & _
                             " AND X <= " & Point2.X & " AND Y >= " & Point1.Y & " AND Y <= " & Point2.Y & ") AND Type=" & GMapProvider.DbId & _
                             " AND Zoom=" & Zoom & " AND DATEDIFF(day, InsertDate, getdate()) <= " & Me.txtMaxAlterKachel.Value)
                    ElseIf Not _SQLiteConnection Is Nothing Then
                        ' SQLite compares seconds, so the age in days is converted: 7 days × 24 ×
                        ' 60 × 60 = 604800 seconds, measured from cachetime to now.
                        DataSet = _App.NetObjects.Access.GetDataSet(_SQLiteConnection, "SELECT X,Y FROM Tiles WHERE (X >= " & Point1.X & _
                             " AND X <= " & Point2.X & " AND Y >= " & Point1.Y & " AND Y <= " & Point2.Y & ") AND Type=" & GMapProvider.DbId & _
                             " AND Zoom=" & Zoom & " AND STRFTIME('%s','now') - STRFTIME('%s',cachetime) <= " & CDbl(Me.txtMaxAlterKachel.Value) * 24 * 60 * 60)
                    Else
                        ' With no cache connection open, the run ends here without a message.
                        Me.cmdExportData.Enabled = True
                        Me.cmdImportData.Enabled = True
                        Me.cmdLoadData.Enabled = True
                        Me.cmdLoadData_Cancel.Visible = False
                        Me.cmdLoadData.Visible = True
                        Me.pgrStatus.Visible = False
                        Me.ShowStatus("")
                        Me._WorkStatus = eWorkStatus.NoWork
                        Exit Sub
                    End If

                    For Each DataRow As DataRow In DataSet.Tables(0).Rows
                        ' Keys are built as "X-Y", for example X 35 and Y 22 give "35-22"; this
                        ' must match the format tested in the download loop.
                        Tiles.Add(DataRow("X").ToString & "-" & DataRow("Y").ToString)
                    Next
                ElseIf Me.optLoadTiles_New.Checked Then
                    If Not _OLEDBConnectionGMAP Is Nothing Then
                        DataSet = _App.NetObjects.Access.GetDataSet(_OLEDBConnectionGMAP, "SELECT X,Y FROM GMapNETcache WHERE (X >= " & Point1.X & _
                             " AND X <= " & Point2.X & " AND Y >= " & Point1.Y & " AND Y <= " & Point2.Y & ") AND Type=" & GMapProvider.DbId & _
                             " AND Zoom=" & Zoom)
                    ElseIf Not _SQLiteConnection Is Nothing Then
                        DataSet = _App.NetObjects.Access.GetDataSet(_SQLiteConnection, "SELECT X,Y FROM Tiles WHERE (X >= " & Point1.X & _
                             " AND X <= " & Point2.X & " AND Y >= " & Point1.Y & " AND Y <= " & Point2.Y & ") AND Type=" & GMapProvider.DbId & _
                             " AND Zoom=" & Zoom)
                    Else
                        Me.cmdExportData.Enabled = True
                        Me.cmdImportData.Enabled = True
                        Me.cmdLoadData.Enabled = True
                        Me.cmdLoadData_Cancel.Visible = False
                        Me.cmdLoadData.Visible = True
                        Me.pgrStatus.Visible = False
                        Me.ShowStatus("")
                        Me._WorkStatus = eWorkStatus.NoWork
                        Exit Sub
                    End If

                    For Each DataRow As DataRow In DataSet.Tables(0).Rows
                        Tiles.Add(DataRow("X").ToString & "-" & DataRow("Y").ToString)
                    Next
                End If

                ' Both bounds are inclusive, with X outer and Y inner, matching the tile count
                ' used for the progress maximum.
                For X As Integer = Point1.X To Point2.X
                    For Y As Integer = Point1.Y To Point2.Y
                        ' The status shows the bar value before this tile's step, so the first
                        ' tile reads 0 of the total.
                        Me.ShowStatus("Kartendaten werden importiert... Bitte warten... Lade Kachel: " & Zoom & "-" & X & "-" & Y & " (" & Me.pgrStatus.Value & "/" & Me.pgrStatus.Maximum & ")")

                        ' Checked before each tile; the cancel handler can only run during the
                        ' DoEvents call below.
                        If Me._WorkStatus = eWorkStatus.CancelQuery Then
                            Me.cmdExportData.Enabled = True
                            Me.cmdImportData.Enabled = True
                            Me.cmdLoadData.Enabled = True
                            Me.cmdLoadData_Cancel.Visible = False
                            Me.cmdLoadData.Visible = True
                            Me.pgrStatus.Visible = False
                            Me.ShowStatus("")
                            Me._WorkStatus = eWorkStatus.NoWork
                            FillPropertys()
                            Exit Sub
                        End If

                        Me.pgrStatus.PerformStep()
                        System.Windows.Forms.Application.DoEvents()

                        ' KeyExist True means the tile is downloaded; it is set to False only when
                        ' its key is in the skip list.
                        KeyExist = True

                        If Tiles.Count > 0 Then
                            ' Contains searches the list entry by entry, and the key must use the
                            ' same "X-Y" format built from the query rows.
                            If Tiles.Contains(X & "-" & Y) Then
                                KeyExist = False
                            End If
                        End If

                        If KeyExist Then
                            PointT = New GPoint(X, Y)
                            Dim ImageError As Exception = Nothing
                            ' GetImageFrom reports failures through ImageError, which is not
                            ' examined. A missing image or image data skips the tile, and Continue
                            ' For moves on to the next Y; the progress step has already been
                            ' taken.
                            Dim Image = GMaps.Instance.GetImageFrom(GMapProvider, PointT, Zoom, ImageError)
                            If Image Is Nothing Then Continue For
                            If Image.Data Is Nothing Then Image.Dispose() : Continue For

                            ' The last argument is True when storing through the OLE DB cache
                            ' connection and False for SQLite, mirroring the connection choice
                            ' made for the skip list.
                            If Not _OLEDBConnectionGMAP Is Nothing Then
                                Me.ImportTileToDB(GMapProvider.DbId, Zoom, X, Y, Image.Data.ToArray, Now, True)
                            ElseIf Not _SQLiteConnection Is Nothing Then
                                Me.ImportTileToDB(GMapProvider.DbId, Zoom, X, Y, Image.Data.ToArray, Now, False)
                            End If
                            Image.Dispose()
                        End If
                    Next
                Next
            End If

            ' Normal completion: this path performs the same reset as the Catch block below,
            ' including FillPropertys.
            Me.pgrStatus.Visible = False
            Me.ShowStatus("")

            MessageBox.Show("Der Import wurde abgeschlossen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.cmdExportData.Enabled = True
            Me.cmdImportData.Enabled = True
            Me.cmdLoadData.Enabled = True
            Me.cmdLoadData_Cancel.Visible = False
            Me.cmdLoadData.Visible = True
            Me.pgrStatus.Visible = False
            Me.ShowStatus("")
            Me._WorkStatus = eWorkStatus.NoWork
            FillPropertys()
        Catch Exception As Exception
            Me.pgrStatus.Visible = False
            Me.ShowStatus("")
            MessageBox.Show("Der Import wurde mit einem Fehler beendet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cmdExportData.Enabled = True
            Me.cmdImportData.Enabled = True
            Me.cmdLoadData.Enabled = True
            Me.cmdLoadData_Cancel.Visible = False
            Me.cmdLoadData.Visible = True
            Me.pgrStatus.Visible = False
            Me.ShowStatus("")
            Me._WorkStatus = eWorkStatus.NoWork
            FillPropertys()
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three cancel buttons and acts only while a run is InProgress. Yes
    ''' sets CancelQuery, which the running loop sees after its next DoEvents; No keeps InProgress.
    ''' cmdCancel is a separate control that is only enabled or disabled here.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdLoadData_Cancel.Click, cmdExportData_Cancel.Click, cmdImportData_Cancel.Click
        If Me._WorkStatus <> eWorkStatus.InProgress Then Exit Sub

        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich beenden?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me._WorkStatus = eWorkStatus.CancelQuery
            Me.cmdCancel.Enabled = False
        Else
            Me._WorkStatus = eWorkStatus.InProgress
            Me.cmdCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' FillPropertys runs once the form is first shown, just as it does at the end of each import
    ''' run.
    ''' </summary>
    Private Sub frmGMapEditor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.FillPropertys()
    End Sub
End Class
