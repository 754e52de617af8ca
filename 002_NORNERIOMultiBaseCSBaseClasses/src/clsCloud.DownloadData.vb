' Two-way sync steps between the local database and a cloud service. Deletions queued in
' tblDeletedRecords are pushed to the service in batches of up to 100, and the rows the service
' returns are flagged as sent. For each configured cloud table, rows newer than a stored
' high-water date are pulled, followed by rows of that table's dependent tables keyed by the
' downloaded IDs. Each step reports progress through the log helpers, honours the _IsStopped flag
' between batches, and reports failures by filling the _SyncError fields and raising
' SyncErrorIntern.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.DoubleCheck
Imports System.Text
Imports System.Data.OleDb
Imports System.Web.Services.Protocols
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTX = iTextSharp.text

Partial Public Class clsCloud
    Implements IDisposable

#Region "Declares"

#End Region

#Region "Events"

#End Region

#Region ""

#Region "Upload Deleted Data"

    ''' <summary>
    ''' Sends queued deletions in batches until nothing is pending, a batch comes back empty, or a
    ''' batch does not shrink the pending count.
    ''' </summary>
    Private Sub UploadDeletedDataToCloud()
        Try
            SetNewSyncStatus(eSyncStatus.Upload_Deleted)
            LogActionIntern("Starte Upload (gelöschte Daten)")

            If _App.Database.IsConnectionOpen = False Then
                _App.Database.OLEDBConnection.Open()
            End If

            ' Pending count taken before each batch, compared afterwards to detect progress.
            Dim lngCount As Integer

            Do
                lngCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", " Flag_InService IS NULL OR Flag_InService=0", _CommandTimeOut, _App.Database.OLEDBTransaction)

                LogDetailIntern("Upload (Gelöschte Datensätze, noch " & lngCount & " Daten zu senden)")

                Dim oDataTableUpload As DataSet

                ' Every branch fetches at most 100 pending GUIDs; only the row-limit syntax
                ' differs by DBMS (ROWNUM < 101 on Oracle equals TOP 100).
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle
                        oDataTableUpload = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_DR AS GUID_DR FROM tblDeletedRecords WHERE (Flag_InService IS NULL OR Flag_InService=0) AND ROWNUM < 101", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    Case eDBMS.eSQLServer
                        oDataTableUpload = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP (100) GUID_DR FROM tblDeletedRecords WHERE Flag_InService IS NULL OR Flag_InService=0", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    Case eDBMS.eMySQL
                        oDataTableUpload = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP 100 GUID_DR FROM tblDeletedRecords WHERE Flag_InService IS NULL OR Flag_InService=0", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    Case eDBMS.eSQLite
                        oDataTableUpload = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP 100 GUID_DR FROM tblDeletedRecords WHERE Flag_InService IS NULL OR Flag_InService=0", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    Case Else
                        oDataTableUpload = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP 100 GUID_DR FROM tblDeletedRecords WHERE Flag_InService IS NULL OR Flag_InService=0", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                End Select

                ' The dataset the service returns replaces the local batch, so only the GUIDs it
                ' hands back are marked as sent.
                oDataTableUpload = _Cloud.DeleteData(oDataTableUpload, _ServerUserName, _ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing))

                If oDataTableUpload Is Nothing Then Exit Do

                If oDataTableUpload.Tables(0).Rows.Count = 0 Then Exit Do

                UploadDeletedDataToCloudCompleted(oDataTableUpload)

                ' Ends the loop when marking did not lower the pending count. Example: 250
                ' pending, 100 marked, 150 remain and the loop continues; if 250 still remain it
                ' stops instead of resending the same batch forever.
                If lngCount <= _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", " Flag_InService IS NULL OR Flag_InService=0", _CommandTimeOut, _App.Database.OLEDBTransaction) Then
                    Exit Do
                End If

                ' The stop flag is checked only after a batch is marked, so a running batch is
                ' never abandoned half-way.
                If _IsStopped = True Then
                    SyncStop()
                    Exit Sub
                End If
            Loop

            LogActionIntern("Upload fertiggestellt (gelöschte Daten)")

        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "UploadDeletedDataToCloud"
            RaiseEvent SyncErrorIntern()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the GUIDs in the returned dataset as sent by setting Flag_InService=1, so the pending
    ''' query used by the caller no longer selects them.
    ''' </summary>
    Private Sub UploadDeletedDataToCloudCompleted(oDataset As DataSet)
        Try
            Dim oSb As New StringBuilder

            Dim oRow As Object

            If oDataset Is Nothing Then Exit Sub

            If oDataset.Tables(0) Is Nothing Then Exit Sub

            If oDataset.Tables(0).Rows.Count = 0 Then Exit Sub

            If Not oDataset.Tables(0) Is Nothing Then
                LogDetailIntern("SendDeletedDataCompleted, ResultDS: " & oDataset.Tables(0).Rows.Count & ")")
            End If

            ' Builds a comma-separated IN list; the first value gets no leading comma. Example:
            ' two GUIDs a and b give "a,b" after formatting.
            For Each oRow In oDataset.Tables(0).Rows
                If oSb.ToString() = "" Then
                    oSb.Append(FormatGUID(oRow.item("GUID_DR").ToString(), _App.Database.OLEDBConnection, ",", True))
                Else
                    oSb.Append("," & FormatGUID(oRow.item("GUID_DR").ToString(), _App.Database.OLEDBConnection, ",", True))
                End If
            Next

            ' An empty list would produce "IN ()", so the update is skipped.
            If oSb.ToString().Trim() = "" Then Exit Sub

            If _App.Database.IsConnectionOpen = False Then
                _App.Database.OpenConnection()
            End If

            Dim oDeleteCommand As New OleDbCommand("UPDATE tblDeletedRecords SET Flag_InService=1 WHERE GUID_DR IN (" & oSb.ToString() & ")", _App.Database.OLEDBConnection)

            oDeleteCommand.ExecuteNonQuery()

            ' The connection is closed after the update, so later database calls by the caller
            ' depend on the connection being reopened.
            _App.Database.CloseConnection()

        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "UploadDeletedDataToCloudCompleted"
            RaiseEvent SyncErrorIntern()
        End Try

    End Sub
#End Region

#Region "Get MaxDate for Service Call"
    ''' <summary>
    ''' Returns the newest date already downloaded for a table: the larger of the table's
    ''' MAX(Date_Service_Download) and a tick count stored in tblParameter under the table's
    ''' ID_Parameter. A null maximum counts as 1900-01-01.
    ''' </summary>
    Private Function GetMaxDateService(CloudTable As clsCloudTable) As DateTime
        Dim dtResult As DateTime
        Dim dtReturn As DateTime
        Dim dtDateDB As DateTime
        Dim dtCache As DateTime

        Dim oVal As Object

        Dim strResult As String

        Try
            Select Case CloudTable.CloudTable
                ' Data and trash share one high-water mark, so the maximum over both tables is
                ' used.
                Case clsCloudTables.eCloudTables.tblTrash, clsCloudTables.eCloudTables.tblDaten
                    oVal = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM tblDaten", _CommandTimeOut, _App.Database.OLEDBTransaction)
                    dtDateDB = NZ(oVal, New DateTime(1900, 1, 1))

                    oVal = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM tblTrash", _CommandTimeOut, _App.Database.OLEDBTransaction)
                    dtCache = NZ(oVal, New DateTime(1900, 1, 1))

                    strResult = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT Wert FROM tblParameter WHERE ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction), "")

                    ' The parameter value is read as DateTime ticks; a non-numeric value leaves
                    ' dtResult at DateTime.MinValue, which never exceeds the 1900 fallback, so
                    ' only the table dates count.
                    If IsNumeric(strResult) = True Then
                        dtResult = New Date(CLng(strResult))
                    End If

                    If dtCache > dtDateDB Then
                        dtDateDB = dtCache
                    End If

                    ' Example: table maximum 01.03 and parameter ticks for 05.03 give 05.03, so
                    ' the download starts after the later date.
                    If dtResult > dtDateDB Then
                        dtDateDB = dtResult
                    End If

                Case Else
                    oVal = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM " & CloudTable.TableName, _CommandTimeOut, _App.Database.OLEDBTransaction)
                    dtDateDB = NZ(oVal, New DateTime(1900, 1, 1))

                    strResult = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT Wert FROM tblParameter WHERE ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction), "")

                    If IsNumeric(strResult) = True Then
                        dtResult = New Date(CLng(strResult))
                    End If

                    If dtResult > dtDateDB Then
                        dtDateDB = dtResult
                    End If
            End Select

            dtReturn = dtDateDB

        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "GetMaxDateService"
            RaiseEvent SyncErrorIntern()
            ' On failure the download restarts from 1900-01-01, so all server rows are requested
            ' again.
            dtReturn = New DateTime(1900, 1, 1).ToString()

        End Try

        Return dtReturn

    End Function
#End Region

#Region "Download Data"
    ''' <summary>
    ''' Downloads each configured cloud table in enum order, then its dependent tables. strError
    ''' records the step in progress and is appended to the exception message.
    ''' </summary>
    Private Sub DownloadDataFromCloud()
        Dim strError As String = ""
        Dim strDatasetIDsTable1 As String
        Dim strGuid As String
        Dim dtmMaxDate As DateTime
        Dim oDSData As DataSet
        Dim oDSDependent As DataSet
        Dim oDSIDs As DataSet
        Dim eCloudTableParameter As clsCloudTables.eCloudTables
        Dim oRow As DataRow
        Dim lngCount As Integer
        Dim blnOK As Boolean

        Dim oCloudTableParameter As clsCloudTable

        Try
            SetNewSyncStatus(eSyncStatus.Download)

            LogActionIntern("Starte Download (Daten)")

            ' Iterates the enum values from START through tblDatenfremd inclusive; values with no
            ' configured entry come back as Nothing and are skipped.
            For eCloudTableParameter = clsCloudTables.eCloudTables.START To clsCloudTables.eCloudTables.tblDatenfremd
                oCloudTableParameter = _CloudTables.Item(eCloudTableParameter)

                If (oCloudTableParameter Is Nothing) Then
                    Continue For
                End If

                ' Trash is skipped here; its dates still feed the data table's high-water mark in
                ' GetMaxDateService.
                If (oCloudTableParameter.CloudTable = clsCloudTables.eCloudTables.tblTrash) Then
                    Continue For
                End If

                ' File rows are downloaded only when the picture folder is set and exists.
                If (oCloudTableParameter.CloudTable = clsCloudTables.eCloudTables.tblFiles) Then
                    If _PicturePath.Trim() = "" Then
                        Continue For
                    End If

                    If System.IO.Directory.Exists(_PicturePath) = False Then
                        Continue For
                    End If
                End If

                If oCloudTableParameter.TableName = "" Then
                    Continue For
                End If

                '1. Daten downloaden (mit Datum größer als MaxDate)
                LogDetailIntern("Download (" & oCloudTableParameter.TableName & ")")

                ' Each pass recomputes the max date, so after a batch is stored the next request
                ' asks only for newer rows. The loop ends only when the service returns nothing or
                ' an empty table.
                Do
                    ' Stopping is checked before every batch, between service round trips.
                    If _IsStopped = True Then
                        SyncStop()
                        Exit Sub
                    End If

                    strError = "GetMaxDateService"
                    dtmMaxDate = GetMaxDateService(oCloudTableParameter)

                    LogDetailIntern("Download (" & oCloudTableParameter.TableName & ", MaxDateDownload: " & dtmMaxDate.ToString("dd.MM.yyyy HH:mm:ss"))

                    strError = ""
                    strError = "DatenFromServerByDate: " & dtmMaxDate.ToString()
                    oDSData = _Cloud.DatenFromServerByDate(dtmMaxDate, _ServerUserName, _ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing), oCloudTableParameter.TableName, oCloudTableParameter.ID_FieldName)
                    strError = ""

                    If oDSData Is Nothing Then
                        Exit Do
                    End If

                    If oDSData.Tables(0).Rows.Count = 0 Then
                        LogDetailIntern("Download (" & oCloudTableParameter.TableName & ", Keine Datensätze zum Download vorhanden")
                        Exit Do
                    End If

                    strError = "GetDatasetIDs: " & oCloudTableParameter.TableName

                    ' Builds a one-column dataset of the batch's IDs, which the dependent-table
                    ' request uses as its key list.
                    oDSIDs = GetDatasetIDs(oDSData, oCloudTableParameter.ID_FieldName)

                    strDatasetIDsTable1 = ""

                    ' The comma-joined ID list is built only for the log line below.
                    For Each oRow In oDSIDs.Tables(0).Rows
                        If strDatasetIDsTable1.Trim() = "" Then
                            strDatasetIDsTable1 = oRow.Item(0).ToString()
                        Else
                            strDatasetIDsTable1 = strDatasetIDsTable1 & "," & oRow.Item(0).ToString()
                        End If
                    Next

                    LogDetailIntern("Download (" & oCloudTableParameter.TableName & ", DatasetIDs: " & strDatasetIDsTable1)

                    strError = ""

                    ' Dependent rows are fetched only when the main batch was stored successfully.
                    If DownloadDataFromCloudCompleted(oDSData, oCloudTableParameter) = True Then
                        If oCloudTableParameter.CloudDependentTables.Count > 0 Then
                            blnOK = True
                            ' Each dependent table is requested separately with the parent ID list
                            ' and the parent GUID field name of that dependent table; empty or
                            ' missing results are skipped without opening a transaction.
                            For lngCount = 0 To oCloudTableParameter.CloudDependentTables.Count - 1
                                strError = "DatenFromServerDependent: " & oCloudTableParameter.CloudDependentTables.Item(lngCount).TableName & ", Fehlerzeile 10"

                                oDSDependent = _Cloud.DatenFromServerDependent(oDSIDs, _ServerUserName, _ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing), oCloudTableParameter.TableName, oCloudTableParameter.CloudDependentTables(lngCount).TableName, oCloudTableParameter.ID_FieldName, oCloudTableParameter.CloudDependentTables(lngCount).Parent_GUID_FieldName)

                                strError = "DatenFromServerDependent: " & oCloudTableParameter.CloudDependentTables.Item(lngCount).TableName & ", Fehlerzeile 20"

                                If oDSDependent Is Nothing Then
                                    Continue For
                                End If

                                If oDSDependent.Tables(0).Rows.Count = 0 Then
                                    Continue For
                                End If

                                ' Each dependent table is stored in its own transaction, so a
                                ' failure in one does not roll back another.
                                _App.Database.BeginTransaction()

                                strError = "DatenFromServerDependent: " & oCloudTableParameter.CloudDependentTables.Item(lngCount).TableName & ", Fehlerzeile 30"
                                ' blnOK stays False once any dependent table fails, while the
                                ' remaining dependent tables are still processed.
                                blnOK = blnOK And DownloadDataFromCloudDependentCompleted(oDSDependent, oCloudTableParameter.CloudDependentTables.Item(lngCount))
                                strError = "DatenFromServerDependent: " & oCloudTableParameter.CloudDependentTables.Item(lngCount).TableName & ", Fehlerzeile 40"

                                ' Commits only if a transaction is still open after the store
                                ' call.
                                If _App.Database.HasTransaction = True Then
                                    _App.Database.CommitTransaction()
                                End If

                                strError = ""
                            Next

                            ' A failure in any dependent table is logged against the parent table;
                            ' the batch is not retried here.
                            If blnOK = False Then
                                LogDetailIntern("Download (" & oCloudTableParameter.TableName & ", CloudDependentTables-Error")
                                Dim strIDFieldname_parent As String

                                For Each oRow In oDSData.Tables(0).Rows
                                    strIDFieldname_parent = oCloudTableParameter.TableName
                                    strGuid = NZ(oRow.Item(oCloudTableParameter.GUID_FieldName).ToString(), "")
                                Next
                            End If
                        End If
                    End If
                    strError = ""
                Loop
            Next

            LogActionIntern("Download fertiggestellt (Daten)")

        Catch ex As Exception
            _SyncErrorMessage = (ex.Message & " " & strError).Trim
            _SyncErrorNumber = 0
            _SyncErrorSource = "DownloadDataFromCloud"
            RaiseEvent SyncErrorIntern()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the ID column of the first table into a new single-column dataset typed Int32, so
    ''' every ID must convert to Int32.
    ''' </summary>
    Private Function GetDatasetIDs(oDatasetData As DataSet, ID_FieldName As String) As DataSet
        Dim oDSClone As New DataSet
        Dim oTableClone As DataTable
        Dim oRowClone As DataRow
        Dim oColIDClone As DataColumn

        Try
            oTableClone = New DataTable()
            oColIDClone = New DataColumn(ID_FieldName, System.Type.GetType("System.Int32"))
            oTableClone.Columns.Add(oColIDClone)

            ' Rows are copied in source order, one ID per row; an empty source yields an empty
            ' table.
            For Each oRow As DataRow In oDatasetData.Tables(0).Rows
                oRowClone = oTableClone.NewRow()
                oRowClone(ID_FieldName) = oRow(ID_FieldName)
                oTableClone.Rows.Add(oRowClone)
            Next

            ' The table is attached only after every row has been copied; on an exception the
            ' dataset is returned without it.
            oDSClone.Tables.Add(oTableClone)
            Return oDSClone

        Catch ex As Exception
            Return oDSClone
        End Try
    End Function
#End Region

#End Region

End Class
