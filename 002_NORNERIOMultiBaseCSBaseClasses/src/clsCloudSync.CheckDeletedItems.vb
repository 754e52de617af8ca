' Applies deletions and restorations reported by the cloud service to the local database, in pages
' keyed by a download date stored in tblDeletedRecords. Each pass reads the highest
' Date_Service_Download, passes it to CloudService.DeletedRecordsFromServer and works through the
' returned rows. A deleted item is removed from the first local table that holds its GUID, and its
' GUID is then recorded in tblDeletedRecords with the server date. A restored item loses its
' tblDeletedRecords row, and its server date goes onto the fixed-GUID row instead. Both paths
' raise the stored maximum, so the next pass sends a later date, and the loop ends when a call
' returns nothing or an empty table. All statements run on _App.Database's shared OLEDB connection
' and transaction, and the stop flag is checked before each pass.
Imports System.IO
Imports System.IO.Compression
Imports NORNERIO.Standard.Components
Imports Newtonsoft.Json
Imports Npgsql
Imports NpgsqlTypes
Imports System.Drawing
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports System.Data.SqlServerCe
Imports System.Web
Imports DotSpatial.Data

Partial Public Class clsCloudSync

#Region "Declarations"

#End Region

#Region "Functions"

    Private Sub CheckForDeletedItems()
        Dim dsData As DataSet = Nothing
        Dim strItemGUID As String
        Dim strCommand As String
        Dim intID_DR As Integer = 0
        Dim intID_DR_Restored As Integer = 0
        Dim strLastInfoString As String = ""
        Dim blnRestored As Boolean = False
        Dim dtmMax_DeletedRecords As Date
        Dim dtmDeleteDate_Service As Date
        Dim dtmDeleteDate As Date
        Dim objBeobachtung As clsBeobachtung = Nothing
        Dim objOrt As clsOrt = Nothing
        Try
            ' In upload-only mode nothing is downloaded, so deletions made elsewhere are not
            ' applied locally.
            If _CloudModus = eCloudModus.OnlyUpload Then
                Exit Sub
            End If
            ' A stop request is honoured here and again before each page, but not between rows of
            ' a page, so a page that has started is finished.
            If _IsStopped Then
                SyncStop()
                Exit Sub
            End If
            ' The connection is opened if needed but is not closed by this method, so later sync
            ' steps can keep using it.
            If Not _App.Database.IsConnectionOpen Then
                _App.Database.OLEDBConnection.Open()
            End If
            LogActionIntern("Starte Download (gelöschte Daten)")
            Do
                If _IsStopped Then
                    SyncStop()
                    Exit Sub
                End If
                ' The watermark is the newest server date already stored locally. With no rows (or
                ' a NULL max), NZ falls back to 1 Jan 1900, and that date is what the service
                ' receives on the first pass.
                dtmMax_DeletedRecords = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM tblDeletedRecords", _CommandTimeOut, _App.Database.OLEDBTransaction, True), New Date(1900, 1, 1))
                LogDetailIntern("Lade gelöschte Daten, MaxDateDownload: " & dtmMax_DeletedRecords.ToString("dd.MM.yyyy HH:mm:ss"))
                ' strLastInfoString names the step in progress, so that the Catch block can add it
                ' to the logged error. It is cleared once the call returns.
                strLastInfoString = "DeletedRecordsFromServer: " & dtmMax_DeletedRecords.ToString
                ' The result is used only through its first table. Its rows must carry
                ' GUID_Deleted, Date_Service and Flag_Deleted.
                dsData = CloudService.DeletedRecordsFromServer(dtmMax_DeletedRecords)
                strLastInfoString = ""
                ' This is the only normal way out of the loop. It relies on each page storing a
                ' Date_Service value that raises the watermark for the next request.
                If dsData Is Nothing OrElse dsData.Tables(0).Rows.Count = 0 Then
                    Exit Do
                End If

                LogDetailIntern("Lösche Daten: " & dsData.Tables(0).Rows.Count & " Datensätze")
                For Each dr As DataRow In dsData.Tables(0).Rows
                    ' The flag is reset for every row, so each GUID is deleted from at most one
                    ' table: the first one in the order below that contains it.
                    Dim blnDeleteComplete As Boolean = 0
                    ' A NULL GUID becomes an empty string, which the deletion branch handles
                    ' separately below.
                    strItemGUID = NZ(dr("GUID_Deleted"), "").ToString.Trim 'Gelöschtes Item
                    ' Date_Service is assigned without NZ, so a NULL there raises an exception and
                    ' aborts the whole run through the Catch block.
                    dtmDeleteDate_Service = dr("Date_Service") 'Lösch-Datum am Server
                    ' Any non-zero Flag_Deleted converts to True and selects the restore branch.
                    blnRestored = NZ(dr("Flag_Deleted"), 0)
                    ' Local time of applying the row, written to Delete_Date when a new
                    ' tblDeletedRecords row is inserted.
                    dtmDeleteDate = Now
                    If blnRestored Then
                        ' A restored GUID only loses its own deletion record. No data table or
                        ' lock status row is touched on this path.
                        strLastInfoString = "Restored: GUID_DR: " & strItemGUID
                        'DR löschen
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDeletedRecords WHERE GUID_DR=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        ' The fixed-GUID row holds the server date for rows that have no deletion
                        ' record of their own. NZ turns "not found" into 0.
                        intID_DR_Restored = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "GUID_DR=" & FormatGUID("00000000-0000-0000-0000-000000000001", _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                        If intID_DR_Restored = 0 Then
                            ' The new key is one above the current maximum ID_DR. For example, if
                            ' the largest ID_DR is 41, the inserted row gets 42.
                            intID_DR_Restored = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "", 0, Nothing, True) + 1
                            strCommand = "INSERT INTO tblDeletedRecords (ID_DR,GUID_DR,Delete_Date,Flag_InService,Date_Service_Download) VALUES ("
                            strCommand &= intID_DR_Restored & "," & FormatGUID("00000000-0000-0000-0000-000000000001", _App.Database.OLEDBConnection, ",", True) & "," & FormatDate(dtmDeleteDate, _App.Database.OLEDBConnection, True) & "," & FormatBoolean(True, _App.Database.OLEDBConnection) & "," & FormatDate(dtmDeleteDate_Service, _App.Database.OLEDBConnection, True) & ")"
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strCommand, _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        Else
                            ' The existing fixed-GUID row is overwritten with this row's server
                            ' date. Because the query uses MAX, the watermark still includes this
                            ' date.
                            strCommand = "UPDATE tblDeletedRecords SET Flag_InService=" & FormatBoolean(True, _App.Database.OLEDBConnection) & ","
                            strCommand &= "Date_Service_Download=" & FormatDate(dtmDeleteDate_Service, _App.Database.OLEDBConnection, True) & " "
                            strCommand &= "WHERE ID_DR=" & intID_DR_Restored
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strCommand, _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        End If
                    Else
                        'tblLockStatus
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblLockStatus WHERE GUID_Item=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        ' A row without a GUID touches no data table. Its server date is carried
                        ' by the fixed-GUID row so the watermark still moves forward.
                        If strItemGUID.Trim = "" Then
                            ' Same fixed-GUID bookkeeping as the restore branch, reusing
                            ' intID_DR_Restored as the key holder.
                            intID_DR_Restored = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "GUID_DR=" & FormatGUID("00000000-0000-0000-0000-000000000001", _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                            If intID_DR_Restored = 0 Then
                                intID_DR_Restored = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "", 0, Nothing, True) + 1
                                strCommand = "INSERT INTO tblDeletedRecords (ID_DR,GUID_DR,Delete_Date,Flag_InService,Date_Service_Download) VALUES ("
                                strCommand &= intID_DR_Restored & "," & FormatGUID("00000000-0000-0000-0000-000000000001", _App.Database.OLEDBConnection, ",", True) & "," & FormatDate(dtmDeleteDate, _App.Database.OLEDBConnection, True) & "," & FormatBoolean(True, _App.Database.OLEDBConnection) & "," & FormatDate(dtmDeleteDate_Service, _App.Database.OLEDBConnection, True) & ")"
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strCommand, _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            Else
                                strCommand = "UPDATE tblDeletedRecords SET Flag_InService=" & FormatBoolean(True, _App.Database.OLEDBConnection) & ","
                                strCommand &= "Date_Service_Download=" & FormatDate(dtmDeleteDate_Service, _App.Database.OLEDBConnection, True) & " "
                                strCommand &= "WHERE ID_DR=" & intID_DR_Restored
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strCommand, _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If
                            ' Skips the table checks and the per-GUID deletion record, because an
                            ' empty GUID cannot match any item.
                            Continue For
                        End If
                        'tblDaten
                        strLastInfoString = "Deleted: tblDaten: GUID_Daten: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' tblDaten is checked first. A match is removed through
                            ' clsBeobachtung.Delete(True) instead of plain SQL, so that object's
                            ' own delete logic runs.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                ' One clsBeobachtung instance is created on first use and reused
                                ' for later rows by changing only GUID_Daten.
                                If objBeobachtung Is Nothing Then
                                    objBeobachtung = New clsBeobachtung(_App, strItemGUID)
                                Else
                                    objBeobachtung.GUID_Daten = strItemGUID
                                End If
                                objBeobachtung.Delete(True)
                            End If
                        End If
                        'tblTrash
                        strLastInfoString = "Deleted: tblTrash: GUID_Daten: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' Items in tblTrash are also keyed by GUID_Daten and are deleted
                            ' through the same shared clsBeobachtung instance.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                If objBeobachtung Is Nothing Then
                                    objBeobachtung = New clsBeobachtung(_App, strItemGUID)
                                Else
                                    objBeobachtung.GUID_Daten = strItemGUID
                                End If
                                objBeobachtung.Delete(True)
                            End If
                        End If
                        'tblGeometrie
                        strLastInfoString = "Deleted: tblGeometrie: GUID_Ort: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' Geometry rows are matched on GUID_Ort and deleted through
                            ' clsOrt.Delete, with the clsOrt instance reused across rows the same
                            ' way.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "GUID_Ort=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                If objOrt Is Nothing Then
                                    objOrt = New clsOrt(_App, strItemGUID, False)
                                Else
                                    objOrt.GUID_Ort = strItemGUID
                                End If
                                objOrt.Delete("", True)
                            End If
                        End If
                        'tblMonitoringDaten
                        strLastInfoString = "Deleted: tblMonitoringDaten: GUID_MonitoringDaten: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' Monitoring data has no object wrapper here and is deleted with a
                            ' direct DELETE on its GUID.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "GUID_MonitoringDaten=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblMonitoringDaten WHERE GUID_MonitoringDaten=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If
                        End If
                        'tblFFHBewertung
                        strLastInfoString = "Deleted: tblFFHBewertung: GUID_Bewertung: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' FFH assessments are deleted directly by GUID_Bewertung. The check
                            ' runs only if no earlier table matched.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHBewertung", "GUID_Bewertung=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHBewertung WHERE GUID_Bewertung=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If
                        End If
                        'tblFFHLRTBewertung
                        strLastInfoString = "Deleted: tblFFHLRTBewertung: GUID_Bewertung: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' The existence check is on the parent table, but the dependent
                            ' tblFFHLRTBewertungArten rows with the same GUID_Bewertung are
                            ' deleted before the parent row.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHLRTBewertung", "GUID_Bewertung=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertung WHERE GUID_Bewertung=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If
                        End If
                        'tblFiles
                        strLastInfoString = "Deleted: tblFiles: GUID_File: " & strItemGUID
                        If Not blnDeleteComplete Then
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFiles", "GUID_File=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                ' Unlike the other wrappers, a new clsFile is built for each
                                ' matching file, and its parameterless Delete does the removal.
                                Dim file As New clsFile(_App, strItemGUID)
                                file.Delete()
                            End If
                        End If
                        'tblRegionen
                        strLastInfoString = "Deleted: tblRegionen: GUID_Region: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' Regions, rings and ring series are the last three candidates, each
                            ' removed by a direct DELETE on its own key column.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRegionen", "GUID_Region=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblRegionen WHERE GUID_Region=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If
                        End If
                        'tblRinge
                        strLastInfoString = "Deleted: tblRinge: GUID_Ring: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' Rings are matched on GUID_Ring. The check is reached only when every
                            ' earlier table missed.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRinge", "GUID_Ring=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblRinge WHERE GUID_Ring=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If
                        End If
                        'tblRingserien
                        strLastInfoString = "Deleted: tblRingserien: GUID_Ringserie: " & strItemGUID
                        If Not blnDeleteComplete Then
                            ' Ring series are the final table checked. A GUID found in none of the
                            ' tables still falls through to the bookkeeping below.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingserien", "GUID_Ringserie=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                blnDeleteComplete = True
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblRingserien WHERE GUID_Ringserie=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If
                        End If
                        strLastInfoString = "Deleted: tblDeletedRecords: GUID_DR: " & strItemGUID
                        ' The deletion is recorded whether or not any table matched, so every
                        ' non-empty GUID ends up in tblDeletedRecords with the server date that
                        ' advances the watermark.
                        intID_DR = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "GUID_DR=" & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                        If intID_DR = 0 Then
                            ' A GUID not yet recorded gets a new key, one above the current
                            ' maximum. Its row is flagged as known to the service and stores the
                            ' server date.
                            intID_DR = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "", 0, Nothing, True) + 1
                            strCommand = "INSERT INTO tblDeletedRecords (ID_DR,GUID_DR,Delete_Date,Flag_InService,Date_Service_Download) VALUES ("
                            strCommand &= intID_DR & "," & FormatGUID(strItemGUID, _App.Database.OLEDBConnection, ",", True) & "," & FormatDate(dtmDeleteDate, _App.Database.OLEDBConnection, True) & "," & FormatBoolean(True, _App.Database.OLEDBConnection) & "," & FormatDate(dtmDeleteDate_Service, _App.Database.OLEDBConnection, True) & ")"
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strCommand, _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        Else
                            'tblDeletedRecords
                            strCommand = "UPDATE tblDeletedRecords SET Flag_InService=" & FormatBoolean(True, _App.Database.OLEDBConnection) & ", "
                            ' An existing record for this GUID is updated rather than duplicated,
                            ' so each GUID keeps one row.
                            strCommand &= "Date_Service_Download=" & FormatDate(dtmDeleteDate_Service, _App.Database.OLEDBConnection, True) & " "
                            strCommand &= "WHERE ID_DR=" & intID_DR
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strCommand, _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        End If
                    End If
                Next
            Loop
            ' Reached only after a page comes back empty or missing. A stop request or an error
            ' returns before this line, so the completion message is not logged in those cases.
            LogActionIntern("Download fertiggestellt (gelöschte Daten)")

        Catch e As Exception
            ' Any failure ends the whole run. Rows already applied stay applied, and the logged
            ' text pairs the exception message with the last step, e.g. "… Deleted: tblRinge:
            ' GUID_Ring: " followed by the GUID.
            LogError((e.Message & " " & strLastInfoString).Trim, "CheckForDeletedItems", 0, "")
        End Try
    End Sub

#End Region

End Class
