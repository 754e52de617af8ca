' Uploads locally changed records to the cloud and provides the related maintenance and reset
' helpers. UploadDataToCloud goes through every cloud table in enum order and takes that table's
' pending send IDs in batches. For each batch it reads the rows over the shared OLE DB connection
' and transaction and passes them to CloudService. Rows the server returns trigger uploads of
' dependent tables and then UploadDataToCloudCompleted. The public helpers open the shared
' connection if it is closed, and they log exceptions through LogError instead of throwing them.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class clsCloudSync
    Implements IDisposable

    ''' <summary>
    ''' Configures the shared DataMaintenance object and runs it once over all work items with no
    ''' progress display and no where clauses. Callers cannot detect a failure, because exceptions
    ''' are only logged.
    ''' </summary>
    Public Sub DoDataMaintenance(Exclude_BatBase As Boolean, Exclude_BirdBase As Boolean)
        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            LogActionIntern("Starte Datenpflege")

            With DataMaintenance
                .CancelRequested = IsStopped
                .IsShowProgress = False
                .IsDoAllWorkItems = True
                .WhereClause_BatBase = ""
                .WhereClause_BirdBase = ""
                .Exclude_BatBase = Exclude_BatBase
                .Exclude_BirdBase = Exclude_BirdBase
                ' These two BirdBase sub-items are excluded whatever the caller passes.
                .Exclude_BirdBase_Druckstatus = True
                .Exclude_BirdBase_Korrekturinformationen = True
                .MaxItems_BirdBase = 25000
                .MaxItems_BirdBase_Druckstatus = 500
                .MaxItems_BirdBase_Korrekturinformationen = 500

                .DoWork()
            End With

            LogActionIntern("Datenpflege fertiggestellt")

        Catch ex As Exception
            LogError(ex.Message, "Data_Maintenance", 0, "")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the upload state of each cloud table by name, in list order. If one table throws, the
    ''' method returns False and skips the remaining tables.
    ''' </summary>
    Public Function ResetCloud_Upload() As Boolean
        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            For i = 0 To _CloudTables.Count - 1
                _App.NetObjects.Functions.ResetCloud_Upload(_App.Database.OLEDBConnection, _App.Database.OLEDBTransaction, _CloudTables(i).TableName)
            Next

            Return True

        Catch ex As Exception
            LogError(ex.Message, "ResetCloud_Upload", 0, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like ResetCloud_Upload, but also passes each table's ID_Parameter.
    ''' </summary>
    Public Function ResetCloud_Download() As Boolean
        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            For i = 0 To _CloudTables.Count - 1
                _App.NetObjects.Functions.ResetCloud_Download(_App.Database.OLEDBConnection, _App.Database.OLEDBTransaction, _CloudTables(i).TableName, _CloudTables(i).ID_Parameter)
            Next

            Return True

        Catch ex As Exception
            LogError(ex.Message, "ResetCloud_Download", 0, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Queues file uploads for the files table only. SendIDs is copied, not emptied, so the same
    ''' IDs still go through the record batches in UploadDataToCloud afterwards.
    ''' </summary>
    Private Sub DoUploadFilesToCloud(oCloudTable As clsCloudTable)
        Dim lstIDs As New List(Of String)()

        If Not IsUploadFilesToCloud Then Exit Sub
        If Not oCloudTable.CloudTable = clsCloudTables.eCloudTables.tblFiles Then Exit Sub
        If oCloudTable.SendIDs.Count = 0 Then Exit Sub

        'This is necessary due to reversing the list to get the newest files first
        For i = oCloudTable.SendIDs.Count - 1 To 0 Step -1
            ' The copy is in reverse order: SendIDs [a, b, c] becomes [c, b, a].
            lstIDs.Add(oCloudTable.SendIDs(i))
        Next

        _App.NetObjects.FilesWeb.Upload_AddFiles(lstIDs)
    End Sub

    ''' <summary>
    ''' Uploads the pending IDs of every table. Nothing is uploaded in OnlyDownload mode. The status
    ''' is set to Upload before CountWorkIDs is checked, so it changes even when there is nothing to
    ''' send.
    ''' </summary>
    Private Sub UploadDataToCloud()
        Dim strBATType_DependendTable, strSQL_CloudServer_dependent As String
        Dim oDataset, oDependentDataSet As DataSet
        Dim oCloudTable As clsCloudTable
        Dim intErrorCount_DependentTables As Integer
        Dim strSonderbedingungen As String = ""
        Dim intDurchlauf As Integer = 30
        Dim blnActivity As Boolean = False
        Dim strSQL As String = ""


        Try

            If _CloudModus = eCloudModus.OnlyDownload Then Exit Sub

            SetNewSyncStatus(eSyncStatus.Upload)

            If _CloudTables.CountWorkIDs = 0 Then Exit Sub

            ' Walks the enum from START up to but not including NOTABLES.
            For eTable = clsCloudTables.eCloudTables.START To clsCloudTables.eCloudTables.NOTABLES - 1

                oCloudTable = _CloudTables.Item(eTable)
                blnActivity = False

                Select Case oCloudTable.CloudTable

                    Case clsCloudTables.eCloudTables.tblUser
                        ' The user table takes part only when CloudFunctions allows user sync.
                        If Not (CloudFunctions.CanSyncUser) Then Continue For

                    Case Else

                End Select

                ' Tables without pending IDs are skipped. blnActivity is set only for tables that
                ' have work, and it controls the completion log at the end.
                Select Case oCloudTable.SendIDs_Count
                    Case 0

                        Continue For

                    Case 1
                        LogActionIntern("Starte Upload (" & oCloudTable.TableName & "): " & 1 & " Element")
                        blnActivity = True
                    Case Else
                        LogActionIntern("Starte Upload (" & oCloudTable.TableName & "): " & oCloudTable.SendIDs_Count & " Elemente")
                        blnActivity = True
                End Select

                Select Case oCloudTable.CloudTable
                    Case clsCloudTables.eCloudTables.tblFiles
                        ' The file upload is queued before the record batches, while SendIDs is
                        ' still full.
                        DoUploadFilesToCloud(oCloudTable)

                    Case Else
                End Select

                ' Every table starts with all columns selected and a batch size of 30.
                strSonderbedingungen = "*"
                intDurchlauf = 30

                ' IDs are removed before each query, so a batch whose query returns Nothing or no
                ' rows is dropped, not retried. If each call takes up to 30 IDs, 75 pending IDs
                ' are sent as 30, 30 and 15.
                While oCloudTable.SendIDs_Count > 0

                    ' Stopping leaves the whole method, so later tables keep their pending IDs.
                    If _IsStopped Then
                        LogActionIntern("Upload abgebrochen (" & oCloudTable.TableName & ")")
                        SyncStop()
                        Exit Sub
                    Else

                        Dim ids = oCloudTable.GetAndRemoveIDItems(intDurchlauf)

                        ' The GUID column is preferred whenever one is set. The ids text is placed
                        ' verbatim inside IN (...), so it must already be a valid SQL value list.
                        If Not oCloudTable.GUID_FieldName = "" Then
                            strSQL = $"SELECT {strSonderbedingungen} FROM {oCloudTable.TableName} WHERE {oCloudTable.GUID_FieldName} IN ({ids})"
                        Else
                            strSQL = $"SELECT {strSonderbedingungen} FROM {oCloudTable.TableName} WHERE {oCloudTable.ID_FieldName} IN ({ids})"
                        End If

                        oDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                        If oDataset Is Nothing Then
                            Continue While
                        ElseIf oDataset.Tables(0).Rows.Count = 0 Then
                            oDataset.Dispose()
                            Continue While
                        Else
                            strSQL = "Upload (" & oCloudTable.TableName & ", IDs: " & ids & ")"
                            LogDetailIntern("Upload (" & oCloudTable.TableName & ", IDs: " & ids & ")")

                            ' The DataSet returned by the server decides what counts as sent. If
                            ' it is Nothing or has no rows, no dependent upload happens and no
                            ' completion callback is made.
                            Dim oData = CloudService.DatenToServer(oDataset, oCloudTable.TableName, oCloudTable.GUID_FieldName, oCloudTable.ID_FieldName)

                            oDataset.Dispose()

                            If oData Is Nothing Then Continue While

                            'abhängige Tabelle ermitteln und hochladen
                            If oData.Tables(0).Rows.Count = 0 Then
                                oData.Dispose()

                            Else

                                ' For each dependent table, the select and delete statements are
                                ' built from the server's returned rows.
                                If oCloudTable.CloudDependentTables.Count > 0 Then

                                    For eTable_Dep = 0 To oCloudTable.CloudDependentTables.Count - 1
                                        intErrorCount_DependentTables = 0

                                        ' Each attempt queries the dependent rows again. The loop
                                        ' ends on success, on an empty statement or result, or
                                        ' when the error counter passes 10. That allows 11 failed
                                        ' attempts in total.
                                        Do

                                            strSQL_CloudServer_dependent = oCloudTable.CloudDependentTables(eTable_Dep).DatasetSQL(oData, _App.Database.DBMS)
                                            strBATType_DependendTable = oCloudTable.CloudDependentTables(eTable_Dep).DeleteSQL(oData, _App.Database.DBMS)

                                            If strSQL_CloudServer_dependent.Trim = "" Then Exit Do

                                            strSQL = strSQL_CloudServer_dependent

                                            oDependentDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL_CloudServer_dependent, _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                                            If oDependentDataSet Is Nothing Then Exit Do

                                            If oDependentDataSet.Tables(0).Rows.Count = 0 Then
                                                oDependentDataSet.Dispose()
                                                Exit Do
                                            Else
                                                strSQL = "Upload (" & oCloudTable.CloudDependentTables(eTable_Dep).TableName & ", IDs: " & strSQL_CloudServer_dependent & ")"
                                                LogDetailIntern("Upload (" & oCloudTable.CloudDependentTables(eTable_Dep).TableName & ", IDs: " & strSQL_CloudServer_dependent & ")")
                                            End If
                                            If CloudService.DatenToServerDependent(oDependentDataSet, oCloudTable.CloudDependentTables(eTable_Dep).TableName, oCloudTable.CloudDependentTables(eTable_Dep).GUID_FieldName, oCloudTable.CloudDependentTables(eTable_Dep).ID_FieldName, strBATType_DependendTable) = True Then
                                                Exit Do
                                            Else
                                                intErrorCount_DependentTables += 1
                                            End If

                                            If intErrorCount_DependentTables > 10 Then
                                                ' The batch still continues to
                                                ' UploadDataToCloudCompleted after this failure is
                                                ' logged.
                                                LogError("Abhängige Daten konnte nicht hochgeladen werden. (IDs: " & strSQL_CloudServer_dependent & ")", "DownloadDataFromCloud", 0, "")
                                                Exit Do
                                            End If

                                        Loop

                                    Next

                                End If

                                ' Called once per acknowledged batch with the server result and
                                ' the table enum, after all dependent tables have been tried.
                                UploadDataToCloudCompleted(oData, eTable)

                            End If
                        End If
                    End If

                End While

                If blnActivity Then
                    ' The completion entry is only written for tables that had IDs and a non-blank
                    ' name.
                    If Not oCloudTable.TableName.Trim = "" Then

                        LogActionIntern("Upload fertiggestellt (" & oCloudTable.TableName & ")")
                    End If

                End If
            Next
        Catch ex As Exception
            ' An exception ends the upload of all remaining tables. strSQL adds context here:
            ' either the last query or the last upload description.
            LogError(ex.Message, "UploadDataToCloud", 0, strSQL)
        End Try


    End Sub

End Class
