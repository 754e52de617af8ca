' Restores the tile load, export and import settings into the form, lets the user pick the export
' and import database files, and turns a longitude/latitude box into a range of tile numbers for
' one zoom level. Tile keys of the form "X_Y" are gathered into a list. Each batch of keys is then
' copied from the open tile cache into a SQL Server Compact file or an XML writer. The cache is
' read through _OLEDBConnectionGMAP when it is set, otherwise through _SQLiteConnection. The batch
' list and the running row ID are passed by reference, so the caller keeps them across batches.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports GMap.NET.MapProviders
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Components
Imports GMap.NET
Imports System.Data.OleDb
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Data.SQLite
Imports System.Xml

Partial Public Class frmGMapEditor
    Inherits KryptonForm

    Private Sub RefreshData()

        Try
            ' The property grid is bound and filled before the stored values are read, so a
            ' failure below still leaves the grid populated.
            PropertyGrid.SelectedObject = _PropertyItems
            FillPropertys()

            ' Values not found in the settings store fall back to the last argument: empty for
            ' coordinates, layers and files, zoom 14, and a tile age of 180.
            txtLoadData_xMax.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_xMax", "")
            txtLoadData_xMin.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_xMin", "")
            txtLoadData_yMax.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_yMax", "")
            txtLoadData_yMin.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtLoadData_yMin", "")
            cboLoadData_Layer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboLoadData_Layer", "")
            cboLoadData_ZoomStep.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboLoadData_ZoomStep", 14)
            txtMaxAlterKachel.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtMaxAlterKachel", 180)
            ' Stored 1 selects all tiles, 2 selects by age and 3 (the default) selects new tiles;
            ' any other value leaves every option as it was.
            Select Case _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "optLoadTiles", 3)
                Case 2 : optLoadTiles_Age.Checked = True
                Case 1 : optLoadTiles_All.Checked = True
                Case 3 : optLoadTiles_New.Checked = True
            End Select

            ' Export defaults to zoom 14 up to 16. Because all errors below are swallowed, a bad
            ' value stops the restore at that control, and the controls after it keep their
            ' current values.
            txtExportData_xMin.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_xMin", "")
            txtExportData_yMin.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_yMin", "")
            txtExportData_xMax.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_xMax", "")
            txtExportData_yMax.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportData_yMax", "")
            txtExportFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtExportFile", "")
            cboExportData_Layer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboExportData_Layer", "")
            cboExportData_ZoomStep_Max.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboExportData_ZoomStep_Max", 16)
            cboExportData_ZoomStep_Min.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "cboExportData_ZoomStep_Min", 14)
            txtImportFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "txtImportFile", "")

        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtExportFile_ButtonClick() Handles txtExportFile.ButtonClick
        Dim MyDialog As New SaveFileDialog
        Dim strFile As String
        Dim objTestFile As FileInfo

        Try

            With MyDialog
                .Filter = "SQL-Server-Compact Datenbanken (*.sdf)|*.sdf"
                .FilterIndex = 1
                ' Only the folder of the last exported file is used as the start folder; with no
                ' stored file, InitialDirectory stays empty.
                strFile = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "LastExportGMapFile", "")
                If strFile <> "" Then
                    objTestFile = New FileInfo(strFile)
                    strFile = objTestFile.DirectoryName
                End If
                .InitialDirectory = strFile
                .Title = "Kartendaten exportieren"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.sdf"

                ' Cancelling returns without touching the stored path or the text box.
                If .ShowDialog(Me) = DialogResult.OK Then
                    strFile = .FileName
                    If strFile <> "" Then
                        ' The chosen path is stored before the text box is set, so the next dialog
                        ' opens in this file's folder even if setting the value fails.
                        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "LastExportGMapFile", strFile)
                        System.Windows.Forms.Application.DoEvents()
                        txtExportFile.Value = strFile
                    End If
                Else
                    Return
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtImportFile_ButtonClick() Handles txtImportFile.ButtonClick
        Dim MyDialog As New OpenFileDialog
        Dim strFile As String
        Dim objTestFile As FileInfo

        Try

            With MyDialog
                .Filter = "SQL-Server-Compact Datenbanken (*.sdf)|*.sdf"
                .FilterIndex = 1
                ' Same folder logic as the export picker, but under its own key, so import and
                ' export remember separate folders.
                strFile = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "LastImportGMapFile", "")
                If strFile <> "" Then
                    objTestFile = New FileInfo(strFile)
                    strFile = objTestFile.DirectoryName
                End If
                .InitialDirectory = strFile
                .Title = "Kartendaten importieren"
                .CheckPathExists = True
                .RestoreDirectory = True
                ' Unlike the export dialog, the file must already exist, because an import reads
                ' from it.
                .CheckFileExists = True
                .DefaultExt = "*.sdf"

                If .ShowDialog(Me) = DialogResult.OK Then
                    strFile = .FileName
                    If strFile <> "" Then
                        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "LastImportGMapFile", strFile)
                        System.Windows.Forms.Application.DoEvents()
                        txtImportFile.Value = strFile
                    End If
                Else
                    Return
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns False with both points reset to (0,0) if the projection throws, so callers must
    ''' check the result before using the range.
    ''' </summary>
    Private Function GetTileBounds(ByVal xMin As Double, ByVal yMin As Double, ByVal xMax As Double, ByVal yMax As Double, ByVal ZoomStep As Integer, ByVal Provider As GMapProvider, ByRef PointMin As GPoint, ByRef PointMax As GPoint) As Boolean
        PointMax = New GPoint
        PointMin = New GPoint
        Try
            ' The projection takes latitude first, so the y arguments are passed before x. The
            ' coordinate is converted to a pixel at ZoomStep, then to the tile holding that pixel.
            PointMin = Provider.Projection.FromLatLngToPixel(yMin, xMin, ZoomStep)
            PointMin = Provider.Projection.FromPixelToTileXY(PointMin)
            PointMax = Provider.Projection.FromLatLngToPixel(yMax, xMax, ZoomStep)
            PointMax = Provider.Projection.FromPixelToTileXY(PointMax)
            Dim h As Integer
            ' Swaps so that PointMin holds the smaller tile numbers. Tile rows count downward from
            ' the north, so a southern yMin gives the larger tile Y and the Y swap usually fires.
            ' For example, tile Y 12 for yMin and 9 for yMax become 9 to 12.
            If PointMin.X > PointMax.X Then h = CInt(PointMin.X) : PointMin.X = PointMax.X : PointMax.X = h
            If PointMin.Y > PointMax.Y Then h = CInt(PointMin.Y) : PointMin.Y = PointMax.Y : PointMax.Y = h
            Return True
        Catch ex As Exception
            PointMin = New GPoint
            PointMax = New GPoint
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the cached rows for one batch of keys into the Tiles table of oConn. Returns False on
    ''' any error or when no cache connection is open; in both cases TilesList is not cleared. An
    ''' empty list returns True without a query.
    ''' </summary>
    Private Function AddTilesToSDF(ByVal Type As Integer, ByVal ZoomStep As Integer, ByRef TilesList As List(Of String), ByRef oConn As SqlCeConnection, ByRef lID As Integer) As Boolean
        Dim oDBobj As DataSet
        Dim oSQLcommand As SqlCeCommand
        Dim strSQL As String
        Dim strValue As String
        Dim InsertDate As System.DateTime
        Dim sTilesList As New System.Text.StringBuilder
        Dim oObj As Object
        Dim sTileItem As String
        Try
            For Each sTileItem In TilesList
                ' Builds a quoted IN list, e.g. keys 3_7 and 4_7 become '3_7','4_7'. This matches
                ' the X_Y text the query builds from each row's X and Y.
                If sTilesList.ToString = "" Then
                    sTilesList.Append("'" + sTileItem + "'")
                Else
                    sTilesList.Append(",'" + sTileItem + "'")
                End If
            Next
            If sTilesList.ToString <> "" Then

                If Not (_OLEDBConnectionGMAP Is Nothing) Then
                    oDBobj = _App.NetObjects.Access.GetDataSet(_OLEDBConnectionGMAP, "SELECT * FROM GMapNETcache WHERE Type=" & Type & " AND Zoom=" & ZoomStep & " AND CAST(X AS VARCHAR)+'_'+CAST(Y AS VARCHAR) IN (" & sTilesList.ToString & ")", 0, False, Nothing)
                ElseIf Not (_SQLiteConnection Is Nothing) Then
                    ' SQLite keeps the image in TilesData, joined by ID, and the cache time is
                    ' renamed InsertDate so both sources give the same column names to the loop
                    ' below.
                    oDBobj = _App.NetObjects.Access.GetDataSet(_SQLiteConnection, "SELECT Type,Zoom,X,Y,TilesData.Tile,CacheTime AS InsertDate FROM Tiles INNER JOIN TilesData ON Tiles.ID=TilesData.ID WHERE Type=" & Type & " AND Zoom=" & ZoomStep & " AND CAST(x AS Text)||'_'||CAST(y AS Text) IN (" & sTilesList.ToString & ")", 0, False, Nothing)
                Else
                    Return False
                End If
                ' Large batches get a more detailed status line, since writing them takes
                ' noticeably longer.
                If oDBobj.Tables(0).Rows.Count > 1000 Then ShowStatus("Kartendaten werden exportiert... Bitte warten... Verarbeite Zoomstufe " & ZoomStep & "... schreibe Daten in Datei")
                For Each oObj In oDBobj.Tables(0).Rows
                    If oObj.Item("Tile") Is Nothing Then
                        strValue = ""
                    Else
                        strValue = NORNERIO.Standard.Components.clsGlobalFunctions.ByteArrayToString(oObj.Item("Tile"))
                    End If
                    InsertDate = CType(oObj.Item("InsertDate"), Date)
                    ' lID is incremented before each insert, so the first row gets the caller's
                    ' value plus one, and the caller ends up holding the last ID used.
                    lID += 1
                    ' The tile bytes are written as text from ByteArrayToString. The timestamp is
                    ' written as month/day/year with a 24-hour time, whatever the current culture.
                    strSQL = "INSERT INTO Tiles (ID,Type,Zoom,X,Y,Tile,InsertDate) VALUES (" & lID & "," & oObj.Item("Type") & "," & oObj.Item("Zoom") & "," & oObj.Item("X") & "," & oObj.Item("Y") & ",'" & strValue & "','" & InsertDate.Month & "/" & InsertDate.Day & "/" & InsertDate.Year & " " & InsertDate.ToString("HH:mm:ss") & "')"
                    oSQLcommand = New SqlCeCommand(strSQL, oConn)
                    oSQLcommand.ExecuteNonQuery()
                Next
            End If
            ShowStatus("Kartendaten werden exportiert... Bitte warten... Verarbeite Zoomstufe " & ZoomStep)
            ' The batch is emptied only after success, so the caller can reuse the same list for
            ' the next batch.
            TilesList.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one Tile element per cached row to the open writer. Exceptions are passed on to the
    ''' caller, so a failed batch is not silently dropped.
    ''' </summary>
    Private Sub AddTilesToXML(ByVal Type As Integer, ByVal ZoomStep As Integer, ByRef TilesList As List(Of String), ByRef oXMLobj As XmlTextWriter)
        Dim oDBobj As DataSet
        Dim strValue As String
        Dim sTilesList As New System.Text.StringBuilder
        Dim oObj As Object
        Dim oColumn As Object
        Dim sTileItem As String
        Try
            ' The key list and the two cache queries match those in AddTilesToSDF, so both export
            ' formats select the same rows for a batch.
            For Each sTileItem In TilesList
                If sTilesList.ToString = "" Then
                    sTilesList.Append("'" + sTileItem + "'")
                Else
                    sTilesList.Append(",'" & sTileItem & "'")
                End If
            Next
            If sTilesList.ToString <> "" Then
                If Not (_OLEDBConnectionGMAP Is Nothing) Then
                    oDBobj = _App.NetObjects.Access.GetDataSet(_OLEDBConnectionGMAP, "SELECT * FROM GMapNETcache WHERE Type=" & Type & " AND Zoom=" & ZoomStep & " AND CAST(X AS VARCHAR)+'_'+CAST(Y AS VARCHAR) IN (" & sTilesList.ToString & ")", 0, False, Nothing)
                ElseIf Not (_SQLiteConnection Is Nothing) Then
                    oDBobj = _App.NetObjects.Access.GetDataSet(_SQLiteConnection, "SELECT Type,Zoom,X,Y,TilesData.Tile,CacheTime AS InsertDate FROM Tiles INNER JOIN TilesData ON Tiles.ID=TilesData.ID WHERE Type=" & Type & " AND Zoom=" & ZoomStep & " AND CAST(x AS Text)||'_'||CAST(y AS Text) IN (" & sTilesList.ToString & ")", 0, False, Nothing)
                Else
                    Return
                End If
                If oDBobj.Tables(0).Rows.Count > 1000 Then ShowStatus("Kartendaten werden exportiert... Bitte warten... Verarbeite Zoomstufe " & ZoomStep & "... schreibe Daten in XML")
                For Each oObj In oDBobj.Tables(0).Rows
                    oXMLobj.WriteStartElement("Tile")
                    ' Every result column becomes an attribute of the Tile element. Only the Tile
                    ' column is converted from bytes to text; the others use ToString.
                    For Each oColumn In oDBobj.Tables(0).Columns
                        If Not oObj.IsNull(oColumn.ColumnName) Then
                            If oColumn.ColumnName = "Tile" Then
                                strValue = NORNERIO.Standard.Components.clsGlobalFunctions.ByteArrayToString(oObj.Item(oColumn.ColumnName))
                                oXMLobj.WriteAttributeString(oColumn.ColumnName, strValue)
                            Else
                                oXMLobj.WriteAttributeString(oColumn.ColumnName, oObj.Item(oColumn.ColumnName).ToString)
                            End If
                        Else
                            'zero length string to XML
                            oXMLobj.WriteAttributeString(oColumn.ColumnName, "")
                        End If
                    Next
                    oXMLobj.WriteEndElement()
                Next
            End If
            ' Flushing after each batch pushes the written elements out of the writer's buffer
            ' before the list is cleared.
            oXMLobj.Flush()
            ShowStatus("Kartendaten werden exportiert... Bitte warten... Verarbeite Zoomstufe " & ZoomStep)
            TilesList.Clear()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AddTileToList(ByVal X As Integer, ByVal Y As Integer, ByRef TilesList As List(Of String))
        Try
            ' For example, X=3 and Y=7 give the key "3_7", the same form the batch queries rebuild
            ' from the cache rows.
            Dim strValue As String = X & "_" & Y
            ' Inserting at Count appends the key. Duplicates are skipped by a linear Contains
            ' check, so each tile appears in a batch at most once.
            If Not TilesList.Contains(strValue) Then TilesList.Insert(TilesList.Count, strValue)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdExportData_Click(sender As Object, e As EventArgs) Handles cmdExportData.Click
        ' Ignores the click while any other job is running; the status is set to InProgress before
        ' the other buttons are disabled.
        If _WorkStatus <> eWorkStatus.NoWork Then Return
        _WorkStatus = eWorkStatus.InProgress
        cmdExportData.Enabled = False
        cmdImportData.Enabled = False
        cmdLoadData.Enabled = False
        ' The cancel button takes the place of the export button for as long as the export runs.
        cmdExportData_Cancel.Visible = True
        cmdExportData.Visible = False
        ExportData()
    End Sub
End Class
