' Runs two phases of the cloud sync. The upload phase sends pending rows of tblDeletedRecords to
' CloudService.DeleteData in batches of at most 100, and UploadDeletedDataToCloudCompleted flags
' every GUID_DR that comes back so the next batch leaves it out. The download phase walks a fixed
' list of cloud tables. For each table it takes a local watermark from GetMaxDateService and pulls
' rows from CloudService, first for locally flagged query rows and otherwise by date. It turns
' each batch into an ID set with GetDatasetIDs and hands batch and IDs to CloudFunctions. It then
' fetches the dependent child tables for those parent IDs. Both phases share the _App.Database
' connection and transaction, honour _CloudModus and _IsStopped, and log errors instead of
' rethrowing them.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports System.Text
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsCloudTables
Imports NORNERIO.MultiBaseCS.Tables
Imports Krypton.Toolkit
Imports System.Drawing
Imports DevExpress.XtraEditors

Partial Class clsCloudSync
    Implements System.IDisposable


#Region "Upload deleted data"
    ''' <summary>
    ''' Uploads pending deletion records until none are left, the cloud returns nothing, the pending
    ''' count stops falling, or a stop is requested. The sub is skipped entirely in OnlyDownload
    ''' mode.
    ''' </summary>
    Private Sub UploadDeletedDataToCloud()
        Dim oDatasetDataIDs As DataSet = Nothing
        Dim oDatasetCloudResult As DataSet = Nothing
        Dim BisherGesamt As Integer

        Try
            If Me._CloudModus = eCloudModus.OnlyDownload Then Exit Sub
            SetNewSyncStatus(eSyncStatus.Upload_Deleted)
            LogActionIntern("Starte Upload (gelöschte Daten)")

            ' DCount and GetDataSet below use OLEDBConnection directly, so the connection is
            ' opened first if it is closed.
            If _App.Database.IsConnectionOpen = False Then
                _App.Database.OLEDBConnection.Open()
            End If

            Do
                ' This count is taken before the batch is sent and compared after it, to check
                ' whether the batch reduced the pending rows.
                BisherGesamt = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", " Flag_InService IS NULL OR Flag_InService=0", Me._CommandTimeOut, _App.Database.OLEDBTransaction, True)
                LogDetailIntern("Upload (Gelöschte Datensätze, noch " & BisherGesamt & " Daten zu senden)")

                ' The same 100-row cap is written per dialect: ROWNUM < 101 on Oracle, LIMIT 100
                ' on MySQL, TOP (100) on Access and TOP 100 for any other DBMS.
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle
                        oDatasetDataIDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_DR AS GUID_DR FROM tblDeletedRecords WHERE (Flag_InService IS NULL OR Flag_InService=0) AND ROWNUM < 101", Me._CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case eDBMS.eMySQL
                        oDatasetDataIDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_DR AS GUID_DR FROM tblDeletedRecords WHERE (Flag_InService IS NULL OR Flag_InService=0) LIMIT 100", Me._CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case eDBMS.eAccess
                        oDatasetDataIDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP (100) GUID_DR FROM tblDeletedRecords WHERE Flag_InService IS NULL OR Flag_InService=0", Me._CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case Else
                        oDatasetDataIDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT TOP 100 GUID_DR FROM tblDeletedRecords WHERE Flag_InService IS NULL OR Flag_InService=0", Me._CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                End Select
                oDatasetCloudResult = CloudService.DeleteData(oDatasetDataIDs)

                ' A result of Nothing, or a first table with no rows, ends the loop. The first
                ' table is assumed to exist whenever a result is returned.
                If oDatasetCloudResult Is Nothing Then
                    Exit Do
                End If
                If oDatasetCloudResult.Tables(0).Rows.Count = 0 Then
                    'Keine Daten zum übertragen vorhanden
                    Exit Do
                End If

                ' The GUIDs in the result are flagged Flag_InService=1, which removes them from
                ' the WHERE clause of the next batch query.
                UploadDeletedDataToCloudCompleted(oDatasetCloudResult)

                ' Progress guard. With 250 pending before and 150 after, the loop continues. If
                ' the count is still 250 because nothing was flagged, the loop exits rather than
                ' resending the same batch.
                If BisherGesamt <= _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", "Flag_InService IS NULL OR Flag_InService=0", Me._CommandTimeOut, _App.Database.OLEDBTransaction, True) Then Exit Do

                ' The stop flag is checked only after a batch has been sent and flagged. A stop
                ' skips the completion log line.
                If _IsStopped = True Then
                    SyncStop()
                    Exit Sub
                End If
            Loop
            LogActionIntern("Upload fertiggestellt (gelöschte Daten)")

        Catch ex As Exception
            ' Any exception ends the upload phase with a log entry. It is not passed on to the
            ' caller.
            LogError(ex.Message, "UploadDeletedDataToCloud", 0, "")

        End Try

    End Sub

    ''' <summary>
    ''' Builds one comma-separated IN list from the GUID_DR column of the cloud result and marks all
    ''' those records as uploaded with a single UPDATE.
    ''' </summary>
    Private Sub UploadDeletedDataToCloudCompleted(ByVal oDataset As DataSet)
        Dim StrIDs As StringBuilder
        Dim myResultRow As Data.DataRow

        Try
            ' A missing result, a missing first table or an empty table leaves the database
            ' untouched.
            If oDataset Is Nothing Then Exit Sub
            If oDataset.Tables(0) Is Nothing Then Exit Sub
            If oDataset.Tables(0).Rows.Count = 0 Then Exit Sub
            If oDataset.Tables(0) IsNot Nothing Then LogDetailIntern("SendDeletedDataCompleted, ResultDS: " & oDataset.Tables(0).Rows.Count & ")")

            StrIDs = New StringBuilder
            For Each myResultRow In oDataset.Tables(0).Rows
                ' The first GUID goes in without a separator, and every later one gets a leading
                ' comma. Each value is formatted by FormatGUID for the current connection.
                If StrIDs.Length = 0 Then
                    StrIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(CType(myResultRow("GUID_DR").ToString, String), _App.Database.OLEDBConnection, ",", True))
                Else
                    StrIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(CType(myResultRow("GUID_DR").ToString, String), _App.Database.OLEDBConnection, ",", True))
                End If
            Next

            ' The UPDATE only runs when at least one GUID produced text.
            If StrIDs.ToString.Trim <> "" Then
                _App.Database.Execute("UPDATE tblDeletedRecords SET Flag_InService=1 WHERE GUID_DR IN (" & StrIDs.ToString & ")")
            End If
        Catch ex As Exception
            ' A failed UPDATE is only logged. The rows stay unflagged, so the pending count in
            ' UploadDeletedDataToCloud does not drop and that loop ends.
            LogError(ex.Message, "UploadDeletedDataToCloudCompleted", 0, "")

        End Try

    End Sub

#End Region

#Region "Download data"

    ''' <summary>
    ''' Returns the download watermark for a table: the latest of MAX(Date_Service_Download) in the
    ''' table and the date stored as ticks in tblParameter under the table's ID_Parameter. A table
    ''' with no dates falls back to 1900-01-01.
    ''' </summary>
    Private Function GetMaxDateService(ByVal CloudTable As clsCloudTable) As Date
        Dim MaxDate As Date
        Dim SyncDate As Date
        Dim strValue As String
        Dim tmpDate As Date


        Try
            Select Case CloudTable.CloudTable
                ' tblDaten and tblTrash share one watermark. If tblDaten's max is T1, tblTrash's
                ' max is a later T2, and the parameter holds ticks for an even later T3, the
                ' result is T3.
                Case eCloudTables.tblDaten, eCloudTables.tblTrash
                    'Bei Daten und Trash den max. Wert aus Daten und Trash ermitteln!
                    SyncDate = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM tblDaten", _CommandTimeOut, _App.Database.OLEDBTransaction, True), New Date(1900, 1, 1))
                    tmpDate = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM tblTrash", _CommandTimeOut, _App.Database.OLEDBTransaction, True), New Date(1900, 1, 1))
                    strValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT Wert FROM tblParameter WHERE ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    ' Wert is read as a Long tick count. A non-numeric value leaves MaxDate at its
                    ' default of Date.MinValue, which never beats the 1900 fallback.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue) = True Then MaxDate = New Date(CType(strValue, Long))

                    If tmpDate > SyncDate Then SyncDate = tmpDate
                    If MaxDate > SyncDate Then SyncDate = MaxDate

                Case Else
                    SyncDate = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(Date_Service_Download) FROM " & CloudTable.TableName, _CommandTimeOut, _App.Database.OLEDBTransaction, True), New Date(1900, 1, 1))
                    strValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT Wert FROM tblParameter WHERE ID_Parameter=" & CloudTable.ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue) = True Then MaxDate = New Date(CType(strValue, Long))
                    If MaxDate > SyncDate Then SyncDate = MaxDate
            End Select
            Return SyncDate

        Catch ex As Exception
            LogError(ex.Message, "GetMaxDateService", 0, "")
            ' On error the earliest fallback date is returned, so the date-based download asks for
            ' everything from 1900 onward.
            Return New Date(1900, 1, 1)

        End Try

    End Function
    ''' <summary>
    ''' Downloads each listed table in order. Per table it loops: compute the watermark, fetch a
    ''' batch, save it through CloudFunctions, then fetch the dependent tables for the saved parent
    ''' IDs. The loop ends when a fetch returns nothing, or when the watermark stalls.
    ''' </summary>
    Private Sub DownloadDataFromCloud()
        Dim MaxDateDownload As Date
        Dim oDatasetDataIDs As DataSet = Nothing
        Dim oDatasetCloudResult As DataSet = Nothing
        Dim oDatasetCloudResultDependent As DataSet = Nothing
        Dim oDatasetExecuteQuery As DataSet = Nothing
        Dim LogDeb As String = ""
        Dim BisherRowsCount As Integer
        Dim IDsText As StringBuilder
        Dim NoDatasetFromDate As Boolean
        Dim DownloadStarted As Boolean = False
        Dim SyncJob As String = ""
        Dim i As Integer
        ' Counts failed save attempts for one dependent table. It is reset for each dependent
        ' table.
        Dim LoopCount As Integer = 0
        ' TabellenVersuch holds the last "TABLE:watermark" key used for a date fetch, and
        ' TabellenVersuche counts how many times in a row that same key came up again.
        Dim TabellenVersuch As String = ""
        Dim TabellenVersuche As Integer = 0
        Dim rd As Data.DataRow
        Dim LogLine As String = ""

        Dim CloudTable As clsCloudTable
        Dim strIDs As List(Of String)
        Dim strIDsDependent As List(Of String)
        Dim Tables As clsTables

        Try
            ' Download is skipped entirely in OnlyUpload mode.
            If Me._CloudModus = eCloudModus.OnlyUpload Then Exit Sub

            If _IsStopped = True Then
                SyncStop()
                Exit Sub
            End If

            SetNewSyncStatus(eSyncStatus.Download)
            IDsText = New StringBuilder
            Tables = New clsTables

            For Each tmpCloud As clsCloudTables.eCloudTables In {eCloudTables.DbInfo, eCloudTables.tblMasterText, eCloudTables.tblParameter, eCloudTables.tblOrte, eCloudTables.ORTE_GEMARKUNG, eCloudTables.tblAnspr,
                                                                eCloudTables.tblSchaeden10_V1, eCloudTables.tblVorhaben, eCloudTables.Projekt_Dokument, eCloudTables.Projekt_Plan, eCloudTables.Projekt_TR,
                                                                eCloudTables.Projekt_Vermessung, eCloudTables.tblPruefungTrinkW, eCloudTables.tblUser, eCloudTables.tblAdressen, eCloudTables.tblMasterCheckListItem,
                                                                eCloudTables.tblDaten}
                CloudTable = _CloudTables(tmpCloud)

                ' Skips entries that are missing, the tblTrash entry, and tables with an empty
                ' name.
                If CloudTable Is Nothing OrElse CloudTable.CloudTable = eCloudTables.tblTrash OrElse CloudTable.TableName = "" Then
                Else
                    ' tblUser is only downloaded when CloudFunctions.CanSyncUser allows it.
                    If CloudTable.CloudTable = eCloudTables.tblUser AndAlso CloudFunctions.CanSyncUser = False Then
                    Else
                        TabellenVersuche = 0
                        TabellenVersuch = ""
                        BisherRowsCount = 0
                        ' The table's MemoFields_Upper list is fetched once per table and handed
                        ' to DownloadDataFromCloudCompleted for every batch.
                        strIDs = Tables.TableByName(CloudTable.TableName).MemoFields_Upper
                        DownloadStarted = False

                        ' The watermark is recomputed on each pass from local data, so each
                        ' request starts from whatever the previous pass stored.
                        Do
                            'Ermitteln des Datums, wo die letzte
                            SyncJob = "GetMaxDateService"
                            If _IsStopped = True Then
                                SyncStop()
                                Exit Sub
                            End If
                            MaxDateDownload = GetMaxDateService(CloudTable)

                            ' The previous pass's result is disposed and cleared, so the empty
                            ' check below only sees what this pass fetched.
                            If oDatasetCloudResult IsNot Nothing Then
                                oDatasetCloudResult.Dispose()
                                oDatasetCloudResult = Nothing
                            End If

                            NoDatasetFromDate = False
                            SyncJob = "GetMaxDateService 2"
                            'Zuerst Abfrage ausführen, sofern Flag Flag_DownloadQuery =1
                            If CloudTable.HasFlagDownloadQuery Then
                                Select Case _App.Database.DBMS
                                    Case eDBMS.eOracle
                                        LogDeb = "SELECT " & CloudTable.GUID_FieldName & " AS " & CloudTable.GUID_FieldName &
                                            " FROM " & CloudTable.TableName & " WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND Flag_DownloadQuery=1 AND Date_Service_Download < " &
                                            NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(MaxDateDownload, _App.Database.OLEDBConnection, True) & " AND ROWNUM < 101"

                                    Case eDBMS.eMySQL
                                        LogDeb = "SELECT " & CloudTable.GUID_FieldName & " AS " & CloudTable.GUID_FieldName &
                                            " FROM " & CloudTable.TableName & " WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND Flag_DownloadQuery=1 AND Date_Service_Download < " &
                                            NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(MaxDateDownload, _App.Database.OLEDBConnection, True) & " LIMIT 100"

                                    Case Else
                                        LogDeb = "SELECT TOP 100 " & CloudTable.GUID_FieldName & " AS " & CloudTable.GUID_FieldName &
                                            " FROM " & CloudTable.TableName & " WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND Flag_DownloadQuery=1 AND Date_Service_Download < " &
                                            NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(MaxDateDownload, _App.Database.OLEDBConnection, True)
                                End Select

                                oDatasetExecuteQuery = _App.Database.GetDataset(LogDeb)

                                If oDatasetExecuteQuery IsNot Nothing Then
                                    If oDatasetExecuteQuery.Tables(0).Rows.Count > 0 Then
                                        If DownloadStarted = False Then
                                            LogActionIntern("Starte Download (" & CloudTable.TableName & ")")
                                            DownloadStarted = True
                                        End If

                                        LogDetailIntern("Download (" & CloudTable.TableName & ", DownloadQuery")
                                        SyncJob = ""
                                        IDsText.Clear()
                                        For Each rd In oDatasetExecuteQuery.Tables(0).Rows
                                            If IDsText.Length > 0 Then IDsText.Append(",")
                                            IDsText.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rd(CloudTable.GUID_FieldName), "").ToString)
                                        Next
                                        ' LogDeb is reused as the filter expression. Field GUID_X
                                        ' with rows a and b gives "GUID_X IN (a,b)", which
                                        ' DatenFromServerIDsByQuery resolves to IDs for
                                        ' DatenFromServerByIDs.
                                        LogDeb = CloudTable.GUID_FieldName & " IN (" & IDsText.ToString & ")"

                                        LogDetailIntern("Download IDs: " & IDsText.ToString)
                                        oDatasetDataIDs = CloudService.DatenFromServerIDsByQuery(LogDeb, CloudTable.TableName, CloudTable.ID_FieldName)
                                        If oDatasetDataIDs IsNot Nothing Then
                                            If oDatasetDataIDs.Tables(0).Rows.Count > 0 Then
                                                'Download mit den ermittelten IDs
                                                oDatasetCloudResult = CloudService.DatenFromServerByIDs(oDatasetDataIDs, CloudTable.TableName, CloudTable.ID_FieldName, "")
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            ' When the query path yields no rows, or is not used, the date-based
                            ' fetch below is used.
                            If oDatasetCloudResult Is Nothing Then
                                NoDatasetFromDate = True
                            Else
                                If oDatasetCloudResult.Tables(0).Rows.Count = 0 Then NoDatasetFromDate = True
                            End If

                            SyncJob = "LogDetailIntern 1"
                            If NoDatasetFromDate = True Then
                                'Daten per Datum ermitteln
                                LogDetailIntern("Prüfe auf Download (" & CloudTable.TableName & ", MaxDateDownload: " & MaxDateDownload.ToString("dd.MM.yyyy HH:mm:ss"))
                                SyncJob = "DatenFromServerByDate: " & CloudTable.TableName & ", " & MaxDateDownload.ToString("dd.MM.yyyy HH:mm:ss")
                                LogLine = CloudTable.TableName.Trim.ToUpper & ":" & MaxDateDownload.ToString("dd.MM.yyyy HH:mm:ss")
                                ' Stall detection. A date fetch for the same table and the same
                                ' watermark, compared to the second, bumps the counter. The key
                                ' resets per table and whenever the watermark changes. The 11th
                                ' repeat gives up with an error log.
                                If TabellenVersuch.Trim.ToUpper = LogLine.Trim.ToUpper Then
                                    TabellenVersuche = TabellenVersuche + 1
                                    If TabellenVersuche > 10 Then
                                        LogError("Die Daten konnten nicht vollständig heruntergeladen werden: " & CloudTable.TableName, "", -99, "")
                                        Exit Do
                                    End If
                                Else
                                    TabellenVersuch = LogLine
                                    TabellenVersuche = 0
                                End If

                                oDatasetCloudResult = CloudService.DatenFromServerByDate(MaxDateDownload, CloudTable.TableName, CloudTable.ID_FieldName)
                                SyncJob = ""
                            End If
                            SyncJob = "LogDetailIntern 2"
                            If oDatasetCloudResult Is Nothing Then
                                Exit Do
                            ElseIf oDatasetCloudResult.Tables(0).Rows.Count = 0 Then
                                LogDetailIntern("Download (" & CloudTable.TableName & ", Keine Datensätze zum Download vorhanden")
                                Exit Do

                            Else
                                If DownloadStarted = False Then
                                    LogActionIntern("Starte Download (" & CloudTable.TableName & ")")
                                    DownloadStarted = True
                                End If

                                'Dataset mit der IDs erzeugen
                                SyncJob = "GetDatasetIDs: " & CloudTable.TableName
                                ' The returned rows are reduced to a one-column ID set, which
                                ' drives both the saving and the dependent fetches.
                                oDatasetDataIDs = GetDatasetIDs(oDatasetCloudResult, CloudTable.ID_FieldName)
                                IDsText.Clear()
                                For Each rd In oDatasetDataIDs.Tables(0).Rows
                                    If IDsText.Length > 0 Then IDsText.Append(",")
                                    IDsText.Append(rd(0).ToString)
                                Next
                                LogDetailIntern("Download (" & CloudTable.TableName & ", DatasetIDs: " & IDsText.ToString)
                                SyncJob = ""

                                ' Running total of downloaded rows for this table, used only in
                                ' the progress and completion log lines.
                                BisherRowsCount = BisherRowsCount + oDatasetCloudResult.Tables(0).Rows.Count
                                ' OracleUpdateCLOB_DoWork runs before each batch is saved and once
                                ' more after all tables are done.
                                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

                                ' Dependent tables are only fetched when the save reports success
                                ' and the batch contained IDs.
                                If CloudFunctions.DownloadDataFromCloudCompleted(oDatasetCloudResult, oDatasetDataIDs, CloudTable, strIDs) Then
                                    'Download erfolgreich
                                    If oDatasetDataIDs.Tables(0).Rows.Count > 0 Then
                                        If CloudTable.CloudDependentTables.Count > 0 Then

                                            For i = 0 To CloudTable.CloudDependentTables.Count - 1
                                                LoopCount = 0
                                                strIDsDependent = Tables.TableByName(CloudTable.CloudDependentTables(i).TableName).MemoFields_Upper

                                                ' Fetches the children of this batch's parent IDs
                                                ' and retries while the save returns False. The 11th
                                                ' failure logs the parent GUIDs of the rejected
                                                ' children and moves on to the next dependent table.
                                                Do
                                                    oDatasetCloudResultDependent = CloudService.DatenFromServerDependent(oDatasetDataIDs, CloudTable.TableName, CloudTable.CloudDependentTables(i).TableName,
                                                      CloudTable.ID_FieldName, CloudTable.CloudDependentTables(i).Parent_GUID_FieldName)
                                                    If oDatasetCloudResultDependent Is Nothing Then Exit Do
                                                    If oDatasetCloudResultDependent.Tables(0).Rows.Count = 0 Then Exit Do

                                                    If CloudFunctions.DownloadDataFromCloudDependentCompleted(oDatasetCloudResultDependent, CloudTable.CloudDependentTables(i), strIDsDependent, True) Then
                                                        Exit Do
                                                    Else
                                                        LoopCount = LoopCount + 1
                                                        If LoopCount > 10 Then
                                                            'Schleifen-Situation
                                                            IDsText.Clear()
                                                            For Each rd In oDatasetCloudResultDependent.Tables(0).Rows
                                                                If IDsText.Length > 0 Then IDsText.Append(",")
                                                                IDsText.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rd(CloudTable.CloudDependentTables(i).Parent_GUID_FieldName), "").ToString)
                                                            Next

                                                            LogError("Abhängige Daten konnte nicht gespeichert werden. (" & CloudTable.CloudDependentTables(i).Parent_GUID_FieldName & ":  " & IDsText.ToString & ")", "DownloadDataFromCloud", 0, "")
                                                            Exit Do
                                                        End If
                                                    End If
                                                Loop

                                            Next
                                        End If
                                    End If
                                End If

                                ' A progress line is logged after every batch. With a total of 0
                                ' nothing is logged, and 1 uses the singular wording.
                                Select Case BisherRowsCount
                                    Case 0
                                    Case 1
                                        LogActionIntern("Download in Bearbeitung (" & CloudTable.TableName & "): 1 Element verarbeitet")
                                    Case Else
                                        LogActionIntern("Download in Bearbeitung (" & CloudTable.TableName & "): " & BisherRowsCount & " Elemente verarbeitet")
                                End Select
                                SyncJob = ""
                            End If
                        Loop

                        ' Final per-table summary, logged the same way as the progress line. A
                        ' table with no downloaded rows writes no summary.
                        Select Case BisherRowsCount
                            Case 0
                            Case 1
                                LogActionIntern("Download fertiggestellt (" & CloudTable.TableName & "): 1 Element verarbeitet")
                            Case Else
                                LogActionIntern("Download fertiggestellt (" & CloudTable.TableName & "): " & BisherRowsCount & " Elemente verarbeitet")
                        End Select
                    End If
                End If
            Next
            _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

        Catch ex As Exception
            ' SyncJob names the stage that was running, such as "DatenFromServerByDate: tblX,
            ' <watermark>". It is cleared to "" between stages, so the trimmed message shows just
            ' the exception text when no stage name was set.
            LogError((ex.Message & " " & SyncJob).Trim, "DownloadDataFromCloud", 0, "")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the ID column of the first table into a new one-column Int32 table with the same
    ''' name, one row per input row, in input order. Each assignment converts the value to Int32, so
    ''' a value that cannot convert raises an exception, which DownloadDataFromCloud's Catch logs.
    ''' An empty input gives an empty table.
    ''' </summary>
    Private Function GetDatasetIDs(ByVal oDatasetData As DataSet, ByVal ID_FieldName As String) As DataSet
        Dim oDataTable As New DataTable
        Dim oDataColumn As DataColumn
        Dim oRow As Data.DataRow
        Dim ResultDs As New DataSet


        oDataColumn = New DataColumn(ID_FieldName, Type.GetType("System.Int32"))
        oDataTable.Columns.Add(oDataColumn)

        For Each rd As Data.DataRow In oDatasetData.Tables(0).Rows
            oRow = oDataTable.NewRow
            oRow(ID_FieldName) = rd(ID_FieldName)
            oDataTable.Rows.Add(oRow)
        Next

        ResultDs.Tables.Add(oDataTable)

        Return ResultDs
    End Function

#End Region

End Class
