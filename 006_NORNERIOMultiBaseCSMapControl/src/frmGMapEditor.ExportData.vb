' Exports map tiles for a chosen coordinate area, map layer and zoom range into a newly created
' SQL Server Compact file, and writes single tiles into the open tile cache. ExportData checks the
' form inputs, creates the file with a Tiles table and walks every tile index of every zoom level.
' It gathers tile indexes in a list that AddTilesToSDF writes in batches. ImportTileToDB writes
' one tile through the OleDb cache connection, or the SQLite connection when no OleDb one is set.
' The shared _WorkStatus field lets only one operation start at a time and carries a cancel
' request into the export loop.
Imports GMap.NET
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class frmGMapEditor
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Eigenschaften"

#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' Exportieren der Kartendaten aus der Cache-Datenbank
    '''  in eine SDF-Datei
    ''' </summary>
    ''' <remarks>-</remarks>
    Private Sub ExportData()
        '-------------------------------------------------------------
        '[Eigenschaften]
        Dim HandiMapPath As String
        ' Zoom step 0 means "not chosen"; the check further down copies one bound into the other
        ' when only one of them is set.
        Dim Zoomstep_min As Integer = 0
        Dim Zoomstep_max As Integer = 0
        Dim Zoom As Integer
        Dim TilesCount As Integer
        ' -9999 marks a coordinate as missing or invalid, and every later range check resets a bad
        ' value to this marker.
        Dim xMin As Double = -9999
        Dim yMin As Double = -9999
        Dim xMax As Double = -9999
        Dim yMax As Double = -9999
        ' These two tile indexes are overwritten on each GetTileBounds call and describe the
        ' corner tiles of the area at the current zoom level.
        Dim GMapTileIDMin As GPoint = New GPoint
        Dim GMapTileIDMax As GPoint = New GPoint
        Dim GMapProider As MapProviders.GMapProvider = Nothing
        Dim xTile As Integer
        Dim yTile As Integer
        Dim XmlWriter As System.Xml.XmlTextWriter = Nothing
        ' Tile indexes collect here until AddTilesToSDF writes them, so one database call covers
        ' many tiles.
        Dim TileList As List(Of String) = New List(Of String)
        Dim TileCount As Integer = 0
        '[Initialisierungen]
        '-------------------------------------------------------------

        '[Prüfung der Eingaben]
        '.............................................................
        HandiMapPath = Me.txtExportFile.Value
        '-------------------------------------------------------------

        Try

            '[Registry]
            '-------------------------------------------------------------
            With _App.NetObjects
                ' The inputs are saved to the registry before they are checked, so even a rejected
                ' request is restored the next time the form opens.
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_xMin", Me.txtExportData_xMin.Value)
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_yMin", Me.txtExportData_yMin.Value)
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_xMax", Me.txtExportData_xMax.Value)
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_yMax", Me.txtExportData_yMax.Value)
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportFile", Me.txtExportFile.Value)
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboExportData_Layer", Me.cboExportData_Layer.Value)
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboExportData_ZoomStep_Max", Me.cboExportData_ZoomStep_Max.Value)
                .Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboExportData_ZoomStep_Min", Me.cboExportData_ZoomStep_Min.Value)
            End With
            '-------------------------------------------------------------

            '[Prüfung der Eingaben]
            '.............................................................
            If HandiMapPath.Trim = "" Then
                ' Each early exit resets the buttons, progress bar and _WorkStatus before
                ' returning; the Finally block does the same again because it also runs on Return.
                System.Windows.Forms.MessageBox.Show("Bitte wählen Sie eine Ausgabedatei für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdExportData.Enabled = True
                cmdImportData.Enabled = True
                cmdLoadData.Enabled = True
                Me.cmdExportData_Cancel.Visible = False
                Me.cmdExportData.Visible = True
                Me.pgrStatus.Visible = False
                ShowStatus("")
                _WorkStatus = eWorkStatus.NoWork
                Return
            End If
            ' An existing output file is deleted so CreateDatabase always starts from an empty
            ' file.
            If System.IO.File.Exists(HandiMapPath) Then
                System.IO.File.Delete(HandiMapPath)
            End If
            ' A second existence check catches a delete that left the file in place.
            If System.IO.File.Exists(HandiMapPath) Then
                System.Windows.Forms.MessageBox.Show("Die Ausgabedatei konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdExportData.Enabled = True
                cmdImportData.Enabled = True
                cmdLoadData.Enabled = True
                Me.cmdExportData_Cancel.Visible = False
                Me.cmdExportData.Visible = True
                Me.pgrStatus.Visible = False
                ShowStatus("")
                _WorkStatus = eWorkStatus.NoWork
                Return
            End If
            ' The export database is created as SQL Server Compact, which matches the
            ' SqlCeConnection opened right after.
            If _App.NetObjects.Access.CreateDatabase(HandiMapPath, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact) = False Then
                System.Windows.Forms.MessageBox.Show("Die Ausgabedatei konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdExportData.Enabled = True
                cmdImportData.Enabled = True
                cmdLoadData.Enabled = True
                Me.cmdExportData_Cancel.Visible = False
                Me.cmdExportData.Visible = True
                Me.pgrStatus.Visible = False
                ShowStatus("")
                _WorkStatus = eWorkStatus.NoWork
                Return
            End If
            ' Per its arguments, ConnectDatabase gets an empty password here; a Nothing result
            ' means the new file could not be opened.
            Dim SqlCeDBConnection As Data.SqlServerCe.SqlCeConnection = _App.NetObjects.Access.ConnectDatabase(HandiMapPath, "", True, False)
            If SqlCeDBConnection Is Nothing Then
                System.Windows.Forms.MessageBox.Show("Die Ausgabedatei konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdExportData.Enabled = True
                cmdImportData.Enabled = True
                cmdLoadData.Enabled = True
                Me.cmdExportData_Cancel.Visible = False
                Me.cmdExportData.Visible = True
                Me.pgrStatus.Visible = False
                ShowStatus("")
                _WorkStatus = eWorkStatus.NoWork
                Return
            End If
            SqlCeDBConnection.Open()
            ' IsNumeric checks the raw text, then dots are turned into commas before CDbl, which
            ' parses by the current culture; "52.5" becomes "52,5", read as 52.5 where a comma is
            ' the decimal separator.
            If IsNumeric(Me.txtExportData_xMin.Value) = True Then
                xMin = CDbl(Me.txtExportData_xMin.Value.Replace(".", ","))
            End If
            If IsNumeric(Me.txtExportData_yMin.Value) = True Then
                yMin = CDbl(Me.txtExportData_yMin.Value.Replace(".", ","))
            End If
            If IsNumeric(Me.txtExportData_xMax.Value) = True Then
                xMax = CDbl(Me.txtExportData_xMax.Value.Replace(".", ","))
            End If
            If IsNumeric(Me.txtExportData_yMax.Value) = True Then
                yMax = CDbl(Me.txtExportData_yMax.Value.Replace(".", ","))
            End If
            ' x values must lie in -90..90 and y values in -180..180; for example xMin = 95 is
            ' reset to -9999 and the request is rejected below.
            If xMin < -90 Or xMin > 90 Then
                xMin = -9999
            End If
            If xMax < -90 Or xMax > 90 Then
                xMax = -9999
            End If
            If yMin < -180 Or yMin > 180 Then
                yMin = -9999
            End If
            If yMax < -180 Or yMax > 180 Then
                yMax = -9999
            End If
            ' A reversed range invalidates the lower bound: xMin = 50 with xMax = 40 sets xMin to
            ' -9999.
            If xMin > xMax Then
                xMin = -9999
            End If
            If yMin > yMax Then
                yMin = -9999
            End If
            ' All four bounds must be valid, so one bad or empty field blocks the whole export.
            If xMin = -9999 Or yMin = -9999 Or xMax = -9999 Or yMax = -9999 Then
                System.Windows.Forms.MessageBox.Show("Bitte wählen Sie einen gültigen Bereich für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdExportData.Enabled = True
                cmdImportData.Enabled = True
                cmdLoadData.Enabled = True
                Me.cmdExportData_Cancel.Visible = False
                Me.cmdExportData.Visible = True
                Me.pgrStatus.Visible = False
                ShowStatus("")
                _WorkStatus = eWorkStatus.NoWork
                Return
            End If
            ' The layer is matched by the provider's DbId as text against the combo value; if
            ' several providers match, the last one wins.
            For Each ValidMap As MapProviders.GMapProvider In _ValidMaps
                If ValidMap.DbId.ToString = Me.cboExportData_Layer.Value Then
                    GMapProider = ValidMap
                End If
            Next
            If GMapProider Is Nothing Then
                System.Windows.Forms.MessageBox.Show("Bitte wählen Sie einen Kartenlayer für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdExportData.Enabled = True
                cmdImportData.Enabled = True
                cmdLoadData.Enabled = True
                Me.cmdExportData_Cancel.Visible = False
                Me.cmdExportData.Visible = True
                Me.pgrStatus.Visible = False
                ShowStatus("")
                _WorkStatus = eWorkStatus.NoWork
                Return
            End If
            ' The zoom combos are read only when numeric, so an empty selection keeps the default
            ' 0.
            If IsNumeric(Me.cboExportData_ZoomStep_Min.Value) = True Then
                Zoomstep_min = Me.cboExportData_ZoomStep_Min.Value
            End If
            If IsNumeric(Me.cboExportData_ZoomStep_Max.Value) = True Then
                Zoomstep_max = Me.cboExportData_ZoomStep_Max.Value
            End If
            ' With both zoom steps at 0 there is nothing to export.
            If Zoomstep_min = 0 And Zoomstep_max = 0 Then
                System.Windows.Forms.MessageBox.Show("Bitte wählen Sie eine Zoomstufe für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdExportData.Enabled = True
                cmdImportData.Enabled = True
                cmdLoadData.Enabled = True
                Me.cmdExportData_Cancel.Visible = False
                Me.cmdExportData.Visible = True
                Me.pgrStatus.Visible = False
                ShowStatus("")
                _WorkStatus = eWorkStatus.NoWork
                Return
            End If
            ' A single chosen zoom step exports just that level: min empty and max 15 gives the
            ' range 15..15.
            If Zoomstep_min = 0 And Zoomstep_max > 0 Then
                Zoomstep_min = Zoomstep_max
            End If
            If Zoomstep_max = 0 And Zoomstep_min > 0 Then
                Zoomstep_max = Zoomstep_min
            End If
            '-------------------------------------------------------------

            '[Datenbank anlegen]
            '.............................................................
            With _App.NetObjects.Access
                ' The result of CREATE TABLE is not checked directly; ExistTable afterwards
                ' decides whether the table is usable.
                .Execute(SqlCeDBConnection, "CREATE TABLE Tiles(ID int,Type int,Zoom int,X int,Y int,Tile ntext,InsertDate datetime)", 0, Nothing)
                If .ExistTable(SqlCeDBConnection, "Tiles", Nothing) = False Then
                    System.Windows.Forms.MessageBox.Show("Die Datentabelle konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cmdExportData.Enabled = True
                    cmdImportData.Enabled = True
                    cmdLoadData.Enabled = True
                    Me.cmdExportData_Cancel.Visible = False
                    Me.cmdExportData.Visible = True
                    Me.pgrStatus.Visible = False
                    ShowStatus("")
                    _WorkStatus = eWorkStatus.NoWork
                    Return
                End If
            End With
            '-------------------------------------------------------------

            '[Anzahl Tiles ermitteln]
            '.............................................................
            TilesCount = 0
            ' The first pass only counts tiles to size the progress bar: X 10..12 and Y 20..21 at
            ' one zoom level add 3 * 2 = 6 tiles.
            For Zoom = Zoomstep_min To Zoomstep_max
                ' Only zoom levels for which GetTileBounds returns True add tiles; the second loop
                ' skips the same levels.
                If GetTileBounds(xMin, yMin, xMax, yMax, Zoom, GMapProider, GMapTileIDMin, GMapTileIDMax) = True Then
                    TilesCount += (GMapTileIDMax.X - GMapTileIDMin.X + 1) * (GMapTileIDMax.Y - GMapTileIDMin.Y + 1)
                End If
            Next
            ' The progress bar's maximum equals the counted tiles, and each visited tile advances
            ' it by one step.
            With Me.pgrStatus
                .Minimum = 0
                .Maximum = TilesCount
                .Value = 0
                .Step = 1
                .Visible = True
            End With
            '-------------------------------------------------------------

            '[Daten anlegen]
            '.............................................................
            For Zoom = Zoomstep_min To Zoomstep_max
                ' The second pass repeats the same bounds calculation per zoom level, so the tiles
                ' visited match the count above.
                If GetTileBounds(xMin, yMin, xMax, yMax, Zoom, GMapProider, GMapTileIDMin, GMapTileIDMax) = True Then
                    ShowStatus("Kartendaten werden exportiert... Bitte warten... Verarbeite Zoomstufe " & Zoom)
                    For xTile = GMapTileIDMin.X To GMapTileIDMax.X
                        For yTile = GMapTileIDMin.Y To GMapTileIDMax.Y

                            ' The cancel request is checked once per tile; cancelling closes the
                            ' connection, deletes the unfinished file and resets the form, so no
                            ' partial export stays on disk.
                            If _WorkStatus = eWorkStatus.CancelQuery Then
                                If Not XmlWriter Is Nothing Then
                                    With XmlWriter
                                        .WriteEndElement()
                                        .Close()
                                    End With
                                End If
                                SqlCeDBConnection.Close()
                                System.IO.File.Delete(HandiMapPath)
                                cmdExportData.Enabled = True
                                cmdImportData.Enabled = True
                                cmdLoadData.Enabled = True
                                Me.cmdExportData_Cancel.Visible = False
                                Me.cmdExportData.Visible = True
                                Me.pgrStatus.Visible = False
                                ShowStatus("")
                                _WorkStatus = eWorkStatus.NoWork
                                Return
                            End If

                            '[Prozessanzeige]
                            '._____________________________________________________________________
                            Me.pgrStatus.PerformStep()
                            ' DoEvents keeps the form responsive, which is what lets a cancel
                            ' click set _WorkStatus while this loop runs.
                            System.Windows.Forms.Application.DoEvents()
                            '.....................................................................

                            AddTileToList(xTile, yTile, TileList)

                            ' A batch is written once more than 5000 tile indexes have piled up,
                            ' which keeps the list size bounded on large areas.
                            If TileList.Count > 5000 Then
                                System.Windows.Forms.Application.DoEvents()
                                ' The layer's DbId and the current zoom are passed along with the
                                ' list, so every batch belongs to exactly one layer and zoom
                                ' level; TileCount goes to the same call for every batch.
                                If AddTilesToSDF(GMapProider.DbId, Zoom, TileList, SqlCeDBConnection, TileCount) = False Then
                                    System.Windows.Forms.MessageBox.Show("Der Export wurde nicht erfolgreich beendet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Return
                                End If
                            End If

                        Next
                    Next
                End If
                ' After each zoom level the tiles still in the list are written, so no batch spans
                ' two zoom levels.
                If AddTilesToSDF(GMapProider.DbId, Zoom, TileList, SqlCeDBConnection, TileCount) = False Then
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.MessageBox.Show("Der Export wurde nicht erfolgreich beendet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
            Next
            '-------------------------------------------------------------
            SqlCeDBConnection.Close()

            '[Daten löschen]
            '.............................................................
            Me.pgrStatus.Visible = False
            ' The progress bar and status text are cleared before the result message appears.
            ShowStatus("")
            '-------------------------------------------------------------

            '[Ausgabe]
            '.............................................................
            If System.IO.File.Exists(HandiMapPath) = True Then
                ' Success is judged only by the output file existing at the end.
                System.Windows.Forms.MessageBox.Show("Der Export wurde erfolgreich abgeschlossen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                System.Windows.Forms.MessageBox.Show("Der Export wurde nicht erfolgreich beendet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '-------------------------------------------------------------

        Catch ex As Exception
            '[Fehlerbehandlung]
            '-------------------------------------------------------------
        Finally
            '[Ausgabe]
            '-------------------------------------------------------------
            Me.pgrStatus.Visible = False
            ' This block runs after success, early Return or an exception, so the buttons always
            ' come back and _WorkStatus returns to NoWork.
            ShowStatus("")
            cmdExportData.Enabled = True
            cmdImportData.Enabled = True
            cmdLoadData.Enabled = True
            Me.cmdExportData_Cancel.Visible = False
            Me.cmdExportData.Visible = True
            Me.pgrStatus.Visible = False
            ShowStatus("")
            _WorkStatus = eWorkStatus.NoWork
            '-------------------------------------------------------------
        End Try

    End Sub

    ''' <summary>
    ''' Neues Tile zur Datenbank hinzufügen
    ''' </summary>
    ''' <param name="Type">Kartenlayer ID</param>
    ''' <param name="Zoom">Zoomstufe</param>
    ''' <param name="X">xID</param>
    ''' <param name="Y">yID</param>
    ''' <param name="Tile">Kartenkachel</param>
    ''' <param name="InsertDate">Einfügedatum</param>
    ''' <remarks>-</remarks>
    Private Sub ImportTileToDB(ByVal Type As Integer, ByVal Zoom As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Tile As Byte(), ByVal InsertDate As Date?, Optional ByVal InsertToDB As Boolean = True)
        '-------------------------------------------------------------
        '[Eigenschaften]
        Dim lastID As Integer
        ' TileDateDB holds the stored date of an existing tile; Nothing means no row was found and
        ' a new one is inserted.
        Dim TileDateDB As Date?
        ' HasDataset decides whether the tile bytes are written: it becomes True for a new row or
        ' for an incoming tile newer than the stored one.
        Dim HasDataset As Boolean
        ' OleDbCommand writes tile bytes into GMapNETcache; SQLiteCommand writes them into
        ' TilesData.
        Dim UpdateQuery As OleDb.OleDbCommand = Nothing
        Dim SQLiteQuery As System.Data.SQLite.SQLiteCommand = Nothing
        Dim SQLCommand As String = ""
        ' The transaction ties the id lookup and the Tiles insert together, so the computed id and
        ' its row are committed in one step.
        Dim SQLITE_DBTransaction As System.Data.SQLite.SQLiteTransaction = Nothing
        '-------------------------------------------------------------

        Try

            ' Only positive layer and zoom values are processed. X and Y start at 0, so a tile in
            ' row or column 0 is processed as well.
            If Type > 0 And Zoom > 0 And X >= 0 And Y >= 0 Then
                '[DB-Connection prüfen]
                '.............................................................
                If Not _OLEDBConnectionGMAP Is Nothing Then
                    '[Auf Dublette prüfen]
                    '.........................................................
                    With _App.NetObjects.Access
                        ' The OleDb backend is checked first, so it is used whenever both
                        ' connections are set; a row is identified by Type, Zoom, X and Y.
                        TileDateDB = NZ(.ExecuteScalar(_OLEDBConnectionGMAP, "SELECT InsertDate FROM GMapNETcache WHERE Type=" & Type & " AND Zoom=" & Zoom & " AND X=" & X & " AND Y=" & Y, 0, Nothing), Nothing)
                    End With
                    HasDataset = False
                    ' The connection is opened here if closed because UpdateQuery.ExecuteNonQuery
                    ' below runs directly on it.
                    If _OLEDBConnectionGMAP.State = ConnectionState.Closed Then
                        _OLEDBConnectionGMAP.Open()
                    End If
                ElseIf Not _SQLiteConnection Is Nothing Then
                    '[Auf Dublette prüfen]
                    '.........................................................
                    With _App.NetObjects.Access
                        ' In the SQLite cache the date column is CacheTime in the Tiles table, and
                        ' the bytes live in a separate TilesData table linked by id.
                        TileDateDB = NZ(.ExecuteScalar(_SQLiteConnection, "SELECT CacheTime FROM Tiles WHERE Type=" & Type & " AND Zoom=" & Zoom & " AND X=" & X & " AND Y=" & Y, 0, Nothing), Nothing)
                    End With
                    HasDataset = False
                    If _SQLiteConnection.State = ConnectionState.Closed Then
                        _SQLiteConnection.Open()
                    End If
                Else
                    ' With no cache connection set there is nowhere to write, so the tile is
                    ' dropped.
                    Exit Sub
                End If
                '-------------------------------------------------------------

                '[Neuer Datensatz]
                '.............................................................
                If InsertDate Is Nothing Then
                    ' A tile without a date gets the current time, which also lets the date
                    ' comparison below work.
                    InsertDate = Now
                End If
                If TileDateDB Is Nothing Then
                    ' The row is inserted with an empty Tile value; the UPDATE further down fills
                    ' in the real bytes through a parameter.
                    If Not _OLEDBConnectionGMAP Is Nothing And InsertToDB = True Then
                        SQLCommand = "INSERT INTO GMapNETcache (Type,Zoom,X,Y,InsertDate,Tile) VALUES (" & Type & "," & Zoom & "," & X & "," & Y & ",'" & InsertDate.ToString & "','')"
                        _App.NetObjects.Access.Execute(_OLEDBConnectionGMAP, SQLCommand, 0, Nothing)
                        HasDataset = True
                    ElseIf Not _SQLiteConnection Is Nothing And InsertToDB = True Then
                        SQLITE_DBTransaction = _SQLiteConnection.BeginTransaction
                        ' The new id is the highest existing id plus one, read inside the
                        ' transaction; for ids up to 41 the new row gets 42.
                        lastID = _App.NetObjects.Access.DMax(_SQLiteConnection, "id", "Tiles", "", 0, SQLITE_DBTransaction) + 1
                        ' CacheTime is written as "yyyy-MM-dd HH:mm:ss" text, while the OleDb
                        ' branch uses the date's default ToString.
                        SQLCommand = "INSERT INTO Tiles (id,Type,Zoom,X,Y,CacheTime) VALUES (" & lastID & "," & Type & "," & Zoom & "," & X & "," & Y & ",'" & Format(InsertDate, "yyyy-MM-dd HH:mm:ss") & "')"
                        _App.NetObjects.Access.Execute(_SQLiteConnection, SQLCommand, 0, SQLITE_DBTransaction)
                        SQLITE_DBTransaction.Commit()
                        SQLITE_DBTransaction = Nothing
                        HasDataset = True
                    Else
                        Exit Sub
                    End If
                Else
                    '[Datenbank aktualisieren]
                    '.........................................................
                    If InsertDate > TileDateDB Then
                        HasDataset = True
                    End If
                    If Not _SQLiteConnection Is Nothing And HasDataset = True And InsertToDB = True Then
                        With _App.NetObjects.Access
                            ' Only SQLite needs the row id, because its bytes are addressed in
                            ' TilesData by id; OleDb updates by Type, Zoom, X and Y.
                            lastID = NZ(.ExecuteScalar(_SQLiteConnection, "SELECT id FROM Tiles WHERE Type=" & Type & " AND Zoom=" & Zoom & " AND X=" & X & " AND Y=" & Y, 0, Nothing), 0)
                        End With
                    End If
                End If
                '-------------------------------------------------------------

                '[Bild-Cache"
                '.............................................................
                If HasDataset = True Then
                    If Not _OLEDBConnectionGMAP Is Nothing And InsertToDB = True Then
                        ' The tile bytes go in as a parameter rather than in the SQL text; a
                        ' Nothing tile stores DBNull.
                        SQLCommand = "UPDATE GMapNETcache SET Tile=? WHERE Type=" & Type & " AND Zoom=" & Zoom & " AND X=" & X & " AND Y=" & Y
                        UpdateQuery = New System.Data.OleDb.OleDbCommand(SQLCommand, _OLEDBConnectionGMAP)
                        If Tile Is Nothing Then
                            UpdateQuery.Parameters.Add("@Tile", OleDb.OleDbType.Binary, 2147483646).Value = DBNull.Value
                        Else
                            UpdateQuery.Parameters.Add("@Tile", OleDb.OleDbType.Binary, 2147483646).Value = Tile
                        End If
                        UpdateQuery.ExecuteNonQuery()
                    ElseIf Not _SQLiteConnection Is Nothing And InsertToDB = True Then
                        ' TilesData may or may not hold a row for this id yet, so it is updated
                        ' when present and inserted otherwise.
                        If _App.NetObjects.Access.DCount(_SQLiteConnection, "*", "TilesData", "ID=" & lastID, 0, Nothing) > 0 Then
                            SQLCommand = "UPDATE TilesData SET Tile=? WHERE ID=" & lastID
                            SQLiteQuery = New System.Data.SQLite.SQLiteCommand(SQLCommand, _SQLiteConnection)
                            If Tile Is Nothing Then
                                SQLiteQuery.Parameters.Add("@Tile", OleDb.OleDbType.Binary, 2147483646).Value = DBNull.Value
                            Else
                                SQLiteQuery.Parameters.Add("@Tile", DbType.Binary, 2147483646).Value = Tile
                            End If
                            SQLiteQuery.ExecuteNonQuery()
                        Else
                            ' The new TilesData row takes the same id as its Tiles row, which
                            ' links the bytes to the tile index.
                            SQLCommand = "INSERT INTO TilesData (id,Tile) VALUES (" & lastID & ",?)"
                            SQLiteQuery = New System.Data.SQLite.SQLiteCommand(SQLCommand, _SQLiteConnection)
                            If Tile Is Nothing Then
                                SQLiteQuery.Parameters.Add("@Tile", OleDb.OleDbType.Binary, 2147483646).Value = DBNull.Value
                            Else
                                SQLiteQuery.Parameters.Add("@Tile", DbType.Binary, 2147483646).Value = Tile
                            End If
                            SQLiteQuery.ExecuteNonQuery()
                        End If
                    Else
                        ' Reached only when InsertToDB is False, so a tile marked as newer still
                        ' leaves the cache unchanged.
                        Exit Sub
                    End If
                End If
                '-------------------------------------------------------------

            End If

        Catch ex As Exception
            '[Fehlerbehandlung]
            '-------------------------------------------------------------
        End Try

    End Sub

    ''' <summary>
    ''' Starts an import only when no other operation is running, which keeps import, export and
    ''' load from overlapping.
    ''' </summary>
    Private Sub cmdImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportData.Click
        If _WorkStatus = eWorkStatus.NoWork Then
            ' _WorkStatus is set before the buttons change, so a second click while ImportData
            ' runs finds InProgress and is ignored.
            _WorkStatus = eWorkStatus.InProgress
            Me.cmdExportData.Enabled = False
            Me.cmdImportData.Enabled = False
            Me.cmdLoadData.Enabled = False
            ' The import button is swapped for its cancel button, which gives the user a way to
            ' stop the running import.
            Me.cmdImportData_Cancel.Visible = True
            Me.cmdImportData.Visible = False
            ImportData()
        End If
    End Sub

#End Region

End Class
