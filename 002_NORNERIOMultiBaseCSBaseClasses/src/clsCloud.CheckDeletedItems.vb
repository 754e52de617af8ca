' Downloads from the server the records deleted there and removes matching local data, batch by
' batch, until the server has nothing more to send. Each pass reads the newest
' Date_Service_Download in tblDeletedRecords and asks the server for deletions after that date. It
' then deletes each GUID from the first local table that contains it and upserts a
' tblDeletedRecords row with the server date, which raises that maximum for the next pass. Every
' query runs on the shared _App.Database connection and transaction, and any exception is reported
' through the _SyncError fields and the SyncErrorIntern event instead of being rethrown.
Imports NORNERIO.Standard.Components
Imports System.Web
Imports System.Web.Mail
Imports System.IO
Imports System.Drawing.Imaging
Imports net.valvotia.clsSSL
Imports System.Web.Script.Serialization
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCS_Cloud_Web

Imports System.Data.OleDb

Imports System.Drawing

Imports NORNERIO.Standard.Components.GUIControls 

Partial Public Class clsCloud

#Region "Fields"

#End Region

#Region "Proprties"


#End Region

#Region "Functions"
#End Region

#Region "Events"

#End Region

#Region "Private functions"

    ''' <summary>
    ''' Called during synchronisation; the stop flag is checked only once, before the first batch,
    ''' not between batches.
    ''' </summary>
    Private Sub CheckForDeletedItems()

        Dim DeleteRecord As Boolean
        Dim RecordWritten As Boolean
        Dim IDDeletedRecord As Integer
        Dim Beobachtung As clsBeobachtung
        Dim DS As DataSet
        Dim MaxDateDownload As Date
        Dim DateService As Date
        Dim File As clsFile
        Dim strLog As New List(Of String)
        Dim Ort As clsOrt
        ' Holds the step currently being run so the Catch block can append it to the error
        ' message; it is cleared after the server call succeeds.
        Dim LogText As String = ""
        File = Nothing
        ' Beobachtung and Ort are created on first use and then reused for later GUIDs by
        ' reassigning their GUID property.
        Beobachtung = Nothing
        Ort = Nothing

        Try
            If _IsStopped = True Then
                SyncStop()
                Exit Sub
            End If

            ' All later queries use this connection together with the current OLEDB transaction.
            If _App.Database.IsConnectionOpen = False Then
                _App.Database.OLEDBConnection.Open()
            End If

            LogActionIntern("Starte Download (Gelöschte Daten)")
            Do
                ' NZ turns an empty table or all-null dates into 1900-01-01, so a first run
                ' requests every deletion the server holds.
                MaxDateDownload = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM tblDeletedRecords", _CommandTimeOut, _App.Database.OLEDBTransaction), New Date(1900, 1, 1))

                LogDetailIntern("Lade gelöschte Daten, MaxDateDownload: " & MaxDateDownload.ToString("dd.MM.yyyy HH:mm:ss"))

                LogText = "DeletedRecordsFromServer: " & MaxDateDownload.ToString
                DS = _Cloud.DeletedRecordsFromServer(MaxDateDownload, _ServerUserName, _ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing))

                LogText = ""
                ' An absent result or an empty first table is the normal end of the download.
                If DS Is Nothing = True Then Exit Do
                If DS.Tables(0).Rows.Count = 0 Then Exit Do

                LogDetailIntern("Lösche Daten: " & DS.Tables(0).Rows.Count & " Datensätze")


                Dim r As DataRow
                Dim GUID As String
                Dim AccessItem As String
                ' Reset per batch so that a batch made only of empty GUIDs stops the loop below.
                RecordWritten = False
                For Each r In DS.Tables(0).Rows
                    DeleteRecord = False

                    GUID = NZ(r("GUID_Deleted"), "").ToString.Trim

                    ' The lock status row is removed before the empty-GUID check, so this runs for
                    ' every row of the batch.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblLockStatus WHERE GUID_Item=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)

                    ' The server's date for this row is what gets stored in Date_Service_Download
                    ' and so moves the next pass forward.
                    DateService = r("Date_Service")

                    ' Rows without a GUID are skipped and do not set RecordWritten.
                    If GUID.Trim = "" Then Continue For
                    RecordWritten = True

                    LogText = "Deleted: tblDaten: GUID_Daten: " & GUID
                    ' The tables are tried in a fixed order: tblDaten, tblTrash, tblGeometrie,
                    ' tblMonitoringDaten, tblFFHBewertung, tblFiles. Once one matches,
                    ' DeleteRecord is set and the later checks are skipped; for example, a GUID
                    ' found in tblDaten is deleted through clsBeobachtung and never looked up in
                    ' tblTrash.
                    If DeleteRecord = False Then
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            DeleteRecord = True
                            If Beobachtung Is Nothing = True Then
                                Beobachtung = New clsBeobachtung(_App, GUID)
                            Else
                                Beobachtung.GUID_Daten = GUID
                            End If
                            Beobachtung.Delete()
                        End If
                    End If

                    LogText = "Deleted: tblTrash: GUID_Daten: " & GUID
                    If DeleteRecord = False Then
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            DeleteRecord = True
                            If Beobachtung Is Nothing = True Then
                                Beobachtung = New clsBeobachtung(_App, GUID)
                            Else
                                Beobachtung.GUID_Daten = GUID
                            End If
                            Beobachtung.Delete()
                        End If
                    End If


                    ' Here the GUID is matched against GUID_Ort, and the deletion goes through
                    ' clsOrt instead of plain SQL.
                    LogText = "Deleted: tblGeometrie: GUID_Ort: " & GUID
                    If DeleteRecord = False Then
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            DeleteRecord = True
                            If Ort Is Nothing = True Then
                                Ort = New clsOrt(_App, GUID, False)
                            Else
                                Ort.GUID_Ort = GUID
                            End If
                            Ort.Delete("", False)
                        End If
                    End If

                    LogText = "Deleted: tblMonitoringDaten: GUID_MonitoringDaten: " & GUID
                    If DeleteRecord = False Then
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "GUID_MonitoringDaten=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            DeleteRecord = True
                            ' Monitoring data and the FFH assessment below are removed with a
                            ' direct DELETE, without a helper class.
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblMonitoringDaten WHERE GUID_MonitoringDaten=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If
                    End If

                    LogText = "Deleted: tblFFHBewertung: GUID_Bewertung: " & GUID
                    If DeleteRecord = False Then
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHBewertung", "GUID_Bewertung=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            DeleteRecord = True
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHBewertung WHERE GUID_Bewertung=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If
                    End If

                    LogText = "Deleted: tblFiles: GUID_File: " & GUID
                    If DeleteRecord = False Then
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFiles", "GUID_File=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            DeleteRecord = True
                            ' Unlike Beobachtung and Ort, a new clsFile is built for each matching
                            ' GUID.
                            File = New clsFile(_App, "", GUID)
                            File.Delete()
                        End If
                    End If

                    LogText = "Deleted: tblDeletedRecords: GUID_DR: " & GUID
                    ' Looks for an existing tblDeletedRecords row for this GUID; NZ maps "not
                    ' found" to 0, which selects the insert branch.
                    IDDeletedRecord = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "GUID_DR=" & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, _App.Database.OLEDBTransaction), 0)

                    If IDDeletedRecord = 0 Then
                        ' The new ID is the current maximum plus one, e.g. 41 becomes 42, or 1 on
                        ' an empty table given the default 0; this lookup passes Nothing as
                        ' transaction, unlike the other queries.
                        IDDeletedRecord = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_DR", "tblDeletedRecords", "", 0, Nothing) + 1
                        ' The row is flagged as known to the service and stamped with the server
                        ' date, which feeds the MAX query of the next pass.
                        AccessItem = "INSERT INTO tblDeletedRecords (ID_DR,GUID_DR,Flag_InService,Date_Service_Download) VALUES ("
                        AccessItem = AccessItem & IDDeletedRecord & "," & FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True) & "," & FormatBoolean(True, _App.Database.OLEDBConnection) & "," & FormatDate(DateService, _App.Database.OLEDBConnection, True, False) & ")"
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, AccessItem, _CommandTimeOut, _App.Database.OLEDBTransaction)
                    Else
                        ' An existing row only gets its flag and download date refreshed; ID and
                        ' GUID stay as they are.
                        AccessItem = "UPDATE tblDeletedRecords SET Flag_InService=" & FormatBoolean(True, _App.Database.OLEDBConnection) & ","
                        AccessItem = AccessItem & "Date_Service_Download=" & FormatDate(DateService, _App.Database.OLEDBConnection, True, False) & " "
                        AccessItem = AccessItem & "WHERE ID_DR=" & IDDeletedRecord
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, AccessItem, _CommandTimeOut, _App.Database.OLEDBTransaction)
                    End If
                Next

                ' A batch without any GUID cannot move the download date, so the download ends.
                If RecordWritten = False Then Exit Do

            Loop

            LogActionIntern("Download fertiggestellt (Gelöschte Daten)")

        Catch ex As Exception
            ' The step text makes the message point at the failing table and GUID, e.g. "...
            ' Deleted: tblFiles: GUID_File: <guid>"; the rest of the batch is abandoned.
            _SyncErrorMessage = (ex.Message & " " & LogText).Trim
            _SyncErrorNumber = 0
            _SyncErrorSource = "CheckForDeletedItems"
            RaiseEvent SyncErrorIntern()

        End Try

    End Sub

#End Region


End Class
