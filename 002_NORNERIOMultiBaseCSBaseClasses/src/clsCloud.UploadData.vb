' Keeps the local database consistent and drives the upload half of the cloud sync.
' DoDataMaintenance runs the maintenance work items, adds tblFiles.Flag_Service when it is
' missing, sets Flag_Deleted back to 0 on lookup rows that are still referenced, and then deletes
' orphaned child rows. ResetCloud_Upload and ResetCloud_Download clear the service date columns
' for every table in _CloudTables. UploadDataToCloud walks the cloud tables in enum order and
' sends the pending IDs in batches. For tblFiles it first pushes the file bytes through
' UploadFilesToCloud. No method here throws: on failure each one sets _SyncErrorMessage,
' _SyncErrorNumber and _SyncErrorSource and raises SyncErrorIntern.
#Region "Imports"
Imports System.Data
Imports NORNERIO.MultiBaseCS.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

#End Region

Partial Public Class clsCloud
    Implements IDisposable

#Region "Fields"



#End Region


#Region "Events"

#End Region


#Region "Methods"

    ''' <summary>
    ''' The steps run in a fixed order: maintenance items, schema check, un-deleting referenced
    ''' rows, then deleting orphans. An exception at any step skips all later steps and is reported
    ''' with error number -7.
    ''' </summary>
    Public Sub DoDataMaintenance()

        Dim SQL As String

        Try
            ' Opens the shared connection only when it is closed. Every later statement runs on
            ' this connection together with the current OLEDBTransaction.
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            LogActionIntern("Starte Datenpflege")

            ' Runs every work item without showing progress. The last error message is cleared
            ' first so that a message from an earlier run does not carry over.
            With DataMaintenance
                .IsShowProgress = False
                .IsDoAllWorkItems = True
                .ClearLastErrorMessage()
                .DoWork()
            End With

            ' The column is added only when ExistField reports it missing, so repeated calls leave
            ' the schema unchanged. The second ExistField call only logs the outcome; a column
            ' that still does not exist is not raised as an error.
            If Not _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", _App.Database.OLEDBTransaction) Then
                LogActionIntern("Datenfeld tblFiles.Flag_Service nicht vorhanden")

                ' The #Bit# placeholder is passed to ReplaceDataTypes with the current DBMS before
                ' the statement runs.
                SQL = "ALTER TABLE tblFiles ADD Flag_Service #Bit#"
                SQL = _App.NetObjects.Access.ReplaceDataTypes(SQL, _App.Database.DBMS)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _CommandTimeOut, _App.Database.OLEDBTransaction)

                If _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", _App.Database.OLEDBTransaction) Then
                    LogActionIntern("Datenfeld tblFiles.Flag_Service erfolgreich angelegt")

                Else
                    LogActionIntern("Datenfeld tblFiles.Flag_Service konnte nicht angelegt werden")

                End If

            End If

            ' Sets Flag_Deleted back to 0 on rows that tblDaten or tblTrash still reference. Both
            ' 1 and -1 are matched, so a true flag stored either way is reset.
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Flag_Deleted", "0", "GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblDaten) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Flag_Deleted", "0", "GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblTrash) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)

            ' tblBeobachter rows are kept alive by references from five tables. In tblGeometrie
            ' the referencing column is GUID_Betreuer, not GUID_Beobachter.
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Deleted", "0", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblDaten) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Deleted", "0", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblTrash) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Deleted", "0", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblAufnahme) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Deleted", "0", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblFFHBewertung) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Deleted", "0", "GUID_Beobachter IN (SELECT DISTINCT GUID_Betreuer FROM tblGeometrie) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)

            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Flag_Deleted", "0", "GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblDaten) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Flag_Deleted", "0", "GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblTrash) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)

            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Flag_Deleted", "0", "GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblDaten) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Flag_Deleted", "0", "GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblTrash) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)

            ' tblLiteratur rows are restored before the orphan pass below. The later delete on
            ' tblLiteraturMapping only checks that the row exists, not its flag, so restored rows
            ' keep their mappings.
            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Flag_Deleted", "0", "GUID_Literatur IN (SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping) AND Flag_Deleted IN (1,-1)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)


            'Verwaiste Datensätze löschen
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblAufnahmeDetails", "GUID_Aufnahme NOT IN (SELECT GUID_Aufnahme FROM tblAufnahme)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            ' Rows keyed by GUID_Daten are removed only when the parent is in neither tblDaten nor
            ' tblTrash, so records in the trash keep their detail rows. The same rule applies to
            ' tblRingnummerHistory, tblDetails and tblMonitoringDaten.
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblDatenZusatz", "NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDaten) AND NOT GUID_Daten IN (SELECT GUID_Daten FROM tblTrash)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblRingnummerHistory", "NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDaten) AND NOT GUID_Daten IN (SELECT GUID_Daten FROM tblTrash)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblDetails", "NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDaten) AND NOT GUID_Daten IN (SELECT GUID_Daten FROM tblTrash)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            ' Geometry child tables are cleaned by GUID_Ort alone. A parent that is only flagged
            ' deleted still protects its children.
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblGeometrieDetails", "GUID_Ort NOT IN (SELECT GUID_Ort FROM tblGeometrie)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblGeometrieOrtstypen", "GUID_Ort NOT IN (SELECT GUID_Ort FROM tblGeometrie)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblGeometrieTimeLine", "GUID_Ort NOT IN (SELECT GUID_Ort FROM tblGeometrie)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblMonitoringDaten", "NOT GUID_Daten IN (SELECT GUID_Daten FROM tblDaten) AND NOT GUID_Daten IN (SELECT GUID_Daten FROM tblTrash)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            ' Ring issue rows are deleted only when the observer row is physically gone, not when
            ' it is merely flagged deleted.
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblRingausgabe", "GUID_Beobachter NOT IN (SELECT GUID_Beobachter FROM tblBeobachter)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)
            _App.NetObjects.Access.DeleteRows(_App.Database.OLEDBConnection, "tblLiteraturMapping", "GUID_Literatur NOT IN (SELECT DISTINCT GUID_Literatur FROM tblLiteratur)", 5000, _CommandTimeOut, _App.Database.OLEDBTransaction, Nothing)

            LogActionIntern("Datenpflege fertiggestellt")
        Catch ex As Exception
            ' The fixed number -7 together with the source "Data_Maintenance" marks a maintenance
            ' failure; the other methods here use 0.
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = -7
            _SyncErrorSource = "Data_Maintenance"
            RaiseEvent SyncErrorIntern()
        End Try

    End Sub

    ''' <summary>
    ''' Sets Date_Service_Upload to NULL on every row of each table in _CloudTables and sets
    ''' Flag_InService to 0 in tblDeletedRecords. Returns True only when every statement ran.
    ''' Statements that ran before a failure are not undone here.
    ''' </summary>
    Public Function ResetCloud_Upload() As Boolean
        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            For i As Integer = 0 To _CloudTables.Count - 1
                ' The table name from _CloudTables is concatenated straight into the statement.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE " & _CloudTables(i).TableName & " SET Date_Service_Upload=NULL", _CommandTimeOut, _App.Database.OLEDBTransaction)
            Next

            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblDeletedRecords SET Flag_InService=0", _CommandTimeOut, _App.Database.OLEDBTransaction)

            Return True
        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "ResetCloud_Upload"
            RaiseEvent SyncErrorIntern()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Besides clearing Date_Service_Download on each cloud table and on tblDeletedRecords, this
    ''' deletes the tblParameter row whose ID_Parameter belongs to each table. ID_Parameter is
    ''' inserted without quotes.
    ''' </summary>
    Public Function ResetCloud_Download() As Boolean

        Try
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            For i As Integer = 0 To _CloudTables.Count - 1
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE " & _CloudTables(i).TableName & " SET Date_Service_Download=NULL", _CommandTimeOut, _App.Database.OLEDBTransaction)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblParameter WHERE ID_Parameter=" & _CloudTables(i).ID_Parameter, _CommandTimeOut, _App.Database.OLEDBTransaction)
            Next

            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblDeletedRecords SET Date_Service_Download=NULL", _CommandTimeOut, _App.Database.OLEDBTransaction)

            Return True
        Catch ex As Exception
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "ResetCloud_Download"
            RaiseEvent SyncErrorIntern()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Acts only for the tblFiles entry. Every SendID whose file is missing or whose upload fails
    ''' is removed, so the later record upload sends only files that reached the server. A single
    ''' clsFile is reused for all IDs by reassigning GUID_File.
    ''' </summary>
    Private Sub UploadFilesToCloud(ByVal oCloudTable As clsCloudTable)
        Dim oFile As clsFile = Nothing
        Dim bErrorFound As Boolean = False
        Dim ErrorMessage As String
        Dim iOpen As Integer = -1

        Try
            If oCloudTable.CloudTable <> clsCloudTables.eCloudTables.tblFiles Then Exit Sub

            If oCloudTable.SendIDs.Count = 0 Then Exit Sub

            ' Walks backwards so that RemoveAt(i) never shifts an index that is still to be
            ' visited. Example: with [a, b, c], if c fails it is removed at index 2, and b and a
            ' keep their indexes 1 and 0.
            For i As Integer = oCloudTable.SendIDs.Count - 1 To 0 Step -1
                ' iOpen holds the index being processed so the catch block knows which IDs are not
                ' yet handled. bErrorFound starts as True and is cleared only on a confirmed
                ' upload.
                iOpen = i
                bErrorFound = True

                If oFile Is Nothing Then
                    oFile = New clsFile(_App, "", oCloudTable.SendIDs(i))
                Else
                    oFile.GUID_File = oCloudTable.SendIDs(i)
                End If

                If oFile.FileExists Then
                    ' The file bytes are sent under FileNameIntern. Only an empty or
                    ' whitespace-only returned message counts as success.
                    ErrorMessage = _Cloud.FileToServer(oFile.ByteArray, oFile.FileNameIntern, _ServerUserName, _ServerPassword, clsGlobalFunctions.GetApplicationGUID("MultiBaseCS", "", Nothing))
                    If ErrorMessage.Trim = "" Then bErrorFound = False
                End If

                If bErrorFound Then
                    oCloudTable.SendIDs.RemoveAt(i)
                End If
            Next


        Catch ex As Exception
            ' IDs not yet handled leave SendIDs, so their records are not sent without a file.
            For j As Integer = Math.Min(iOpen, oCloudTable.SendIDs.Count - 1) To 0 Step -1
                ' Removes the current index and every lower one, since those are not yet handled.
                ' Example: 5 IDs and a failure at i=2 removes indexes 2, 1 and 0, leaving 3 and 4,
                ' which already uploaded. With iOpen = -1 nothing is removed, and Math.Min keeps
                ' the start index inside the list.
                oCloudTable.SendIDs.RemoveAt(j)
            Next
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "UploadFilesToCloud"
            RaiseEvent SyncErrorIntern()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the sync status to Upload, then visits the tables from START through enum value 14.
    ''' tblFiles is handled first, so failed file IDs are dropped before its rows are sent. If
    ''' CountWorkIDs is 0, it returns right after the start log, without the completion log.
    ''' </summary>
    Private Sub UploadDataToCloud()
        Dim CloudTable As clsCloudTable
        Dim Dataset As DataSet
        Dim Dataset_Dependent As DataSet
        Dim SQL As String
        Dim SQL_Dependent As String
        Dim TableObjectName_Dependent As String
        Dim i As Integer
        Dim iTable As clsCloudTables.eCloudTables


        Try
            SetNewSyncStatus(eSyncStatus.Upload)

            LogActionIntern("Starte Upload (Daten)")

            If _CloudTables.CountWorkIDs = 0 Then Exit Sub

            iTable = clsCloudTables.eCloudTables.START

            'Alle Tabellen durchgehen
            Do
                CloudTable = _CloudTables(iTable)

                Select Case CloudTable.CloudTable
                    Case clsCloudTables.eCloudTables.tblFiles
                        UploadFilesToCloud(CloudTable)

                    Case Else

                End Select

                'Daten hochladen
                Do While CloudTable.SendIDs_Count > 0
                    ' The stop flag is checked before each batch. SyncStop is called and the
                    ' method returns with the remaining IDs still pending and no completion log.
                    If _IsStopped Then
                        SyncStop()
                        Exit Sub
                    End If

                    SQL = CloudTable.GetAndRemoveIDItems(30)

                    'Daten
                    If CloudTable.GUID_FieldName <> "" Then
                        Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM " & CloudTable.TableName & " WHERE " & CloudTable.GUID_FieldName & " IN (" & SQL & ")", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    Else
                        Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM " & CloudTable.TableName & " WHERE " & CloudTable.ID_FieldName & " IN (" & SQL & ")", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    End If

                    ' SkipTable sits at the end of the inner loop body, so GoTo drops only this
                    ' batch and the table's remaining batches still run.
                    If Dataset Is Nothing Then
                        GoTo SkipTable
                    ElseIf Dataset.Tables(0).Rows.Count = 0 Then
                        GoTo SkipTable
                    End If



                    LogDetailIntern("Upload (" & CloudTable.TableName & ", IDs: " & SQL & ")")

                    ' The dataset the server returns replaces the local one. That returned dataset
                    ' drives the dependent queries and UploadDataToCloudCompleted, and if it is
                    ' empty or Nothing the batch is skipped.
                    Dataset = _Cloud.DatenToServer(Dataset, _ServerUserName, _ServerPassword, clsGlobalFunctions.GetApplicationGUID("MultiBaseCS", "", Nothing), CloudTable.TableName, CloudTable.GUID_FieldName, CloudTable.ID_FieldName)
                    If Dataset Is Nothing Then
                        GoTo SkipTable
                    End If
                    If Dataset.Tables(0).Rows.Count = 0 Then
                        GoTo SkipTable
                    End If


                    If CloudTable.CloudDependentTables.Count > 0 Then
                        For i = 0 To CloudTable.CloudDependentTables.Count - 1
                            TableObjectName_Dependent = CloudTable.CloudDependentTables(i).TableName
                            ' DatasetSQL builds the query for the local DBMS. The next line builds
                            ' the SQLite form from the same dataset and reuses SQL for it, and
                            ' that form is handed to DatenToServerDependent.
                            SQL_Dependent = CloudTable.CloudDependentTables(i).DatasetSQL(Dataset, _App.Database.DBMS)

                            SQL = CloudTable.CloudDependentTables(i)(Dataset, eDBMS.eSQLite)

                            ' A blank query or an empty result skips only this dependent table,
                            ' not the batch.
                            If SQL_Dependent.Trim = "" Then Continue For

                            Dataset_Dependent = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL_Dependent, _CommandTimeOut, False, _App.Database.OLEDBTransaction)

                            If Dataset_Dependent Is Nothing Then
                                Continue For
                            ElseIf Dataset_Dependent.Tables(0).Rows.Count = 0 Then
                                Continue For
                            End If

                            LogDetailIntern("Upload (" & TableObjectName_Dependent & ", IDs: " & SQL_Dependent & ")")
                            _Cloud.DatenToServerDependent(Dataset_Dependent, _ServerUserName, _ServerPassword, clsGlobalFunctions.GetApplicationGUID("MultiBaseCS", "", Nothing), TableObjectName_Dependent, CloudTable.CloudDependentTables(i).GUID_FieldName, CloudTable.CloudDependentTables(i).ID_FieldName, SQL)
                        Next
                    End If

                    ' Runs only for batches that the server answered with at least one row.
                    UploadDataToCloudCompleted(Dataset, iTable)

SkipTable:

                Loop

                ' iTable is stepped as an enum value, so only tables from START up to value 14 are
                ' visited.
                iTable += 1
            Loop While iTable <= 14


            LogActionIntern("Upload fertiggestellt (Daten)")

        Catch ex As Exception
            ' Error number 0 is shared with the other upload and reset methods; _SyncErrorSource
            ' tells them apart.
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "UploadDataToCloud"
            RaiseEvent SyncErrorIntern()
        End Try

    End Sub


#End Region

End Class
