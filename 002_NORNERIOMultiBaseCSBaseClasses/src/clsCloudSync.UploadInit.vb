' Marks local database rows for a cloud upload and gathers their IDs, all inside the one private
' function UploadDataToCloudInit of the partial class clsCloudSync. Control runs through four
' stages that share the open connection, its transaction and the _CloudTables list. First come the
' flags for rows the cloud service asks for, then NULL normalisation with the optional sync-all
' updates, then a per-table pass that spreads flags along references, and last a pass that turns
' flags and timestamps into ID lists. Each stage reads what the earlier ones wrote, so both stage
' order and table order in _CloudTables decide the result. The ID lists stay in _CloudTables, and
' their total is stored in _NumToUpload.
Imports NORNERIO.MultiBaseCS.BaseClasses.CloudService
Imports NORNERIO.MultiBaseCS.BaseClasses.clsCloudTables
Imports NORNERIO.Standard.Components

Partial Public Class clsCloudSync
    Implements IDisposable

#Region "Private Methods"

    ''' <summary>
    ''' Prepares the upload. It flags rows the cloud reports missing, sets NULL flags to False,
    ''' and applies the sync-all options and dependency flags. It then fills empty Date_Changed
    ''' and Date_Create values and collects changed IDs per table into _CloudTables. Returns
    ''' False in download-only mode, on stop or on any exception. Returns True once the IDs are
    ''' collected, even when nothing is to be uploaded.
    ''' </summary>
    Private Function UploadDataToCloudInit() As Boolean

        ' One index serves the missing-items, dependency and collection loops in turn. Each For
        ' starts it again at 0, so no value carries over from one stage to the next.
        Dim i As Integer
        ' Replaced by the list GetRequiredItems returns for the current table. Nothing from the
        ' previous table's list is kept or merged.
        Dim GUIDs As List(Of String)

        ' Holds only the latest query result. Each collection case overwrites it and hands it
        ' straight to AddIDItems, so no case ever reads another table's result set.
        Dim dsDel As DataSet = Nothing
        ' Local sum that feeds only the closing log message. It is separate from the field
        ' _NumToUpload, which takes its value from CountWorkIDs instead.
        Dim NumToUpload As Integer = 0
        ' The variable has the same name as its type. One instance serves every table and every
        ' batch and is emptied with Clear, so no new builder is made for each batch.
        Dim StringBuilder As New System.Text.StringBuilder
        ' Holds the UPDATE of the current batch only. Every batch builds a new statement into it
        ' before running it.
        Dim sSQL As String = ""

        ' Every early exit in this block returns False, and an exception from the database or the
        ' cloud service also ends in False through the Catch. The caller therefore gets the same
        ' value for download-only mode, a stop and an error.
        Try

            ' Returns before the status changes or the connection opens, so a download-only
            ' run flags nothing.
            If _CloudModus = eCloudModus.OnlyDownload Then
                Return False
            End If

            ' The status changes before any database work. A failure while opening the connection
            ' or asking the cloud is therefore caught with the status already at Upload, and this
            ' method does not change it back.
            SetNewSyncStatus(eSyncStatus.Upload)

            ' Every command below uses this connection and _App.Database.OLEDBTransaction. It
            ' is opened here only if closed and is not closed in this method.
            If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

            ' Logged once before the loop, whatever the number of tables or missing items.
            LogActionIntern("Abfrage fehlender Daten in der Cloud")

            ' Tables are visited in _CloudTables order. GetRequiredItems is called once per table,
            ' so the cloud service is asked even for tables whose answer turns out empty.
            For i = 0 To _CloudTables.Count - 1

                ' Stop is checked once per table, so every batch for the current table runs
                ' before the stop is seen. Updates already executed are not undone in this
                ' method.
                If _IsStopped Then
                    ' Each of the three stop checks in this method calls SyncStop before returning
                    ' False. The connection opened above is still open when it runs.
                    Call SyncStop()
                    ' The rest of this pass and every later stage are skipped, so this run does no
                    ' NULL normalisation, no dependency flagging and no ID collection.
                    Return False
                End If

                ' GUIDs.Count is read straight away, so GetRequiredItems must return a list.
                ' An empty list logs nothing and runs no update.
                GUIDs = CloudService.GetRequiredItems(_CloudTables(i).TableName)

                ' A table the cloud asks nothing for gets no logging, no GUID formatting and no
                ' SQL.
                If GUIDs.Count > 0 Then
                    ' Example: seven missing GUIDs log the count 7 with the plural wording.
                    ' Exactly one GUID takes the other branch with its fixed singular text.
                    If GUIDs.Count > 1 Then
                        ' The table name and the count are joined into the message as plain text.
                        LogActionIntern("Fehlende Elemente: " & _CloudTables(i).TableName & ": " & GUIDs.Count & " Elemente")
                    Else
                        LogActionIntern("Fehlende Elemente: " & _CloudTables(i).TableName & ": 1 Element")
                    End If

                    ' The builder already ends empty after the last batch of every table. This
                    ' Clear matters only if a change to the flush condition ever leaves text
                    ' behind.
                    StringBuilder.Clear()

                    ' j visits each GUID exactly once. The flush test inside decides where a batch
                    ' ends, so the number of batches depends on the formatted length and not on a
                    ' fixed count of GUIDs.
                    For j As Integer = 0 To GUIDs.Count - 1

                        ' A comma goes before every GUID except the first of a batch, so a batch
                        ' that starts after a flush has no leading comma. Example: a, b and c in
                        ' one batch give "a,b,c".
                        If StringBuilder.Length > 0 Then
                            StringBuilder.Append(",")
                        End If

                        ' Each GUID goes through FormatGUID for this connection before it is
                        ' appended. The text it returns is placed inside IN (...) unchanged, so
                        ' the list is only as valid as that formatted text.
                        StringBuilder.Append(clsGlobalFunctions.FormatGUID(GUIDs(j), _App.Database.OLEDBConnection, ",", True))

                        ' commit changes
                        If StringBuilder.Length > _App.Database.MaxQueryLength Or j = GUIDs.Count - 1 Then
                            ' The GUID list goes out as one UPDATE when it has grown past
                            ' MaxQueryLength or the last GUID was appended. Every GUID is sent
                            ' once and the builder ends empty. The check follows the append,
                            ' so a batch can overrun the limit by one GUID. The limit also
                            ' covers only the list, not the SQL around it. Example: with
                            ' MaxQueryLength 100 and 39 characters per formatted GUID plus a
                            ' comma, the list grows to 39, 79, then 119, so the first three
                            ' GUIDs go out together.
                            Select Case _CloudTables(i).CloudTable

                                ' Clearing Date_Service_Upload makes the row pass the change
                                ' test in the collection loop even when Date_Changed is
                                ' unchanged, so the cloud gets it again.
                                Case eCloudTables.tblDaten
                                    ' A row with a lock entry of ID_Locktype>0 stays unflagged
                                    ' even though the cloud asks for it. Each table is paired
                                    ' with its own ID_Entity, the same pairing used in the
                                    ' rest of this method: tblDaten 1, tblGeometrie 2,
                                    ' tblBeobachter 3, tblHerkunft 4.
                                    sSQL = "UPDATE tblDaten SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL WHERE GUID_Daten IN (" & StringBuilder.ToString & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                                ' Observers use GUID_Beobachter as their key column in both the IN
                                ' list and the lock subquery.
                                Case eCloudTables.tblBeobachter
                                    sSQL = "UPDATE tblBeobachter SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL WHERE GUID_Beobachter IN (" & StringBuilder.ToString & ") AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"
                                ' Origins use GUID_Herkunft as their key column in both the IN
                                ' list and the lock subquery.
                                Case eCloudTables.tblHerkunft
                                    sSQL = "UPDATE tblHerkunft SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL WHERE GUID_Herkunft IN (" & StringBuilder.ToString & ") AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)"
                                ' tblGeometrie is keyed by GUID_Ort, not by a column named after
                                ' the table. The lock subquery compares that column with
                                ' GUID_Item.
                                Case eCloudTables.tblGeometrie
                                    sSQL = "UPDATE tblGeometrie SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL WHERE GUID_Ort IN (" & StringBuilder.ToString & ") AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"
                                ' The table name and key column come from the _CloudTables entry
                                ' itself, so a table added there gets this statement without a new
                                ' Case. Such a table needs Flag_Service and Date_Service_Upload
                                ' columns for the UPDATE to succeed.
                                Case Else
                                    ' Tables handled here get no lock exclusion, so every GUID
                                    ' the cloud asks for is flagged.
                                    sSQL = "UPDATE " & _CloudTables(i).TableName & " SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL WHERE " & _CloudTables(i).GUID_FieldName & " IN (" & StringBuilder.ToString & ")"
                            End Select

                            StringBuilder.Clear()
                            ' sSQL already holds the full statement, so clearing the builder
                            ' before executing does not affect this batch.
                            _App.Database.Execute(sSQL)

                        End If

                    Next

                End If

            Next

            ' now reset Flags of all tables
            LogActionIntern("Upload-Datenpaket wird zusammengestellt")
            ' "Flag_Service=0" does not match NULL in SQL, so rows with a NULL flag would be
            ' invisible to every sync-all and dependency update below. Setting them to False
            ' first lets those updates reach them, which is why this loop must stay ahead of
            ' them.
            For i = 0 To _CloudTables.Count - 1
                ' set all Flag_Service=null to value False
                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, _CloudTables(i).TableName, "Flag_Service", clsGlobalFunctions.FormatBoolean(False, _App.Database.OLEDBConnection), "Flag_Service IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
            Next

            ' The sync-all updates run after the NULL normalisation and before the dependency
            ' loop, so rows flagged here also pull in their dependencies below. Locked data
            ' rows stay unflagged.
            If _IsSyncAllDaten Then
                ' The value text carries a second assignment, so the same update also clears
                ' Date_Service_Upload.
                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDaten", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL", "Flag_Service=0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
            End If

            ' Same form as the tblDaten sync-all update, but with geometry lock entries (ID_Entity
            ' 2). Its Flag_Service=0 filter leaves rows that are already True alone, so their
            ' Date_Service_Upload stays as it was.
            If _IsSyncAllGeometrie Then
                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL", "Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
            End If

            ' This flags the tblDaten rows that have a GUID_Group; the tblAufnahme case below
            ' then flags their recordings.
            If _IsSyncAllAufnahme Then
                ' This update runs after the sync-all data update. When both options are set,
                ' every unlocked grouped row at 0 is already flagged, so this statement finds
                ' nothing more to change.
                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDaten", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL", "Flag_Service=0 AND NOT GUID_Group IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
            End If

            ' Monitoring rows have no lock subquery, so every row still at 0 is flagged and its
            ' Date_Service_Upload cleared.
            If _IsSyncAllMonitoring Then
                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblMonitoringDaten", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Service_Upload = NULL", "Flag_Service=0", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
            End If

            ' Tables without a Case here, tblDaten and tblTrash among them, are passed over. Their
            ' flags come only from the first two stages, and their timestamps are not filled by
            ' this method.
            For i = 0 To _CloudTables.Count - 1

                ' The dependency loop checks for a stop between tables; the normalisation and
                ' sync-all updates above run without a check.
                If _IsStopped Then
                    ' A stop here leaves the tables already handled flagged and timestamped, while
                    ' the later tables of _CloudTables are not. The database is left partly
                    ' prepared for the next run.
                    Call SyncStop()
                    Return False
                End If

                ' Each case reads Flag_Service=1 of other tables as it stands at that moment.
                ' Dependencies therefore only spread from flags set by the missing-items pass,
                ' by the sync-all updates, or by a case that ran earlier in _CloudTables
                ' order. Reordering _CloudTables changes which rows end up flagged.
                Select Case _CloudTables(i).CloudTable

                    ' Lock rows are matched only on GUID_Item, with no ID_Entity filter. A lock
                    ' row is therefore flagged whenever its GUID_Item equals a flagged key in any
                    ' of the four tables.
                    Case eCloudTables.tblLockStatus

                        ' A lock row is flagged when its item is flagged in tblDaten,
                        ' tblBeobachter, tblGeometrie or tblHerkunft. Only these four tables
                        ' are checked, and only flags already set when this case runs count.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLockStatus", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        ' Each source table gets its own statement, and each adds to the flags of
                        ' the one before. Flag_Service=0 means a lock row that matches several
                        ' sources is changed only by the first.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLockStatus", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Item IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLockStatus", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLockStatus", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Item IN (SELECT GUID_Herkunft FROM tblHerkunft WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        ' Timestamps are filled after flagging, for every row with a NULL
                        ' value, flagged or not. With Date_Changed NULL, the collection test
                        ' "Date_Changed <> Date_Service_Upload" is unknown, so such a row
                        ' would only be taken while Date_Service_Upload is NULL. Now is read
                        ' for each statement, so a row missing both timestamps may get
                        ' slightly different values.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLockStatus", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        ' Date_Create is filled in a separate statement after Date_Changed. It
                        ' plays no part in the change test of the collection loop.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLockStatus", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Atlas rows carry no lock exclusion in either branch, nor in the timestamp
                    ' fill.
                    Case eCloudTables.tblAtlas

                        ' _IsSyncAllMasterData is tested again in each master-data case. The
                        ' choice between flagging every row and following references is made table
                        ' by table with the same option.
                        If _IsSyncAllMasterData Then
                            ' Rows already True are not touched, so their Date_Service_Upload
                            ' stays. They go into the upload only if Date_Changed differs from it.
                            ' The same holds for every statement here that filters on
                            ' Flag_Service=0.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else

                            ' Without sync-all, atlas rows follow flagged tblDaten and
                            ' tblTrash rows and the GUID_Replace of flagged atlas rows.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Rows in tblTrash count as references just as tblDaten rows do. The
                            ' same tblDaten and tblTrash pair returns in most reference cases
                            ' below.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Runs after the two statements above, so an atlas row flagged through
                            ' tblDaten or tblTrash can already pull in its GUID_Replace target
                            ' here.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Atlas IN (SELECT DISTINCT GUID_Replace FROM tblAtlas WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                        End If

                        ' Filled in both branches for every row with a NULL value, flagged or not.
                        ' Now is formatted by FormatDate for this connection before it is written.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAtlas", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    Case eCloudTables.tblUser

                        ' CanSyncUser gates both the flags and the timestamp fill for tblUser;
                        ' the collection loop checks it again.
                        If CloudFunctions.CanSyncUser Then

                            ' UPPER on both sides with no wildcard makes this a
                            ' case-insensitive match on the login, so "admin" and "ADMIN" are
                            ' excluded too. Without sync-all, no dependency flags are set for
                            ' users here.
                            If _IsSyncAllMasterData Then
                                'auf Anforderung den Benutzer Admin nicht zur Cloud synchronisieren, der Benutzer hat ausschließlich Zugriff auf das ServerAssistant-Tool.
                                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblUser", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0 AND NOT UPPER(Login) LIKE UPPER('Admin')", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            End If

                            ' User timestamps are filled only when CanSyncUser is true. Otherwise
                            ' tblUser rows keep their NULL timestamps through this method.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblUser", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblUser", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                        End If

                    ' Like tblAtlas, tblImporte has no lock exclusion in either branch.
                    Case eCloudTables.tblImporte

                        ' In sync-all mode every import row at 0 is flagged, whatever refers to
                        ' it.
                        If _IsSyncAllMasterData Then
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            ' tblImporte follows the flags of eight other tables. Flags those
                            ' tables get in this loop only count if they were handled before
                            ' tblImporte.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Each source is matched on its GUID_Import column. An import that
                            ' several tables refer to is flagged by the first matching statement
                            ' and skipped by the rest through Flag_Service=0.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblAufnahme WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Imports follow flagged geometries through the GUID_Import column of
                            ' tblGeometrie.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblHerkunft WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Collections and atlas rows below are master data. Their flags count
                            ' here only as far as their own cases ran earlier in _CloudTables.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblSammlung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Import IN (SELECT DISTINCT GUID_Import FROM tblAtlas WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        End If

                        ' The import timestamp fill runs in both branches and has no lock filter.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblImporte", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' tblRinge has no sync-all branch. It always follows tblRingserien, in every
                    ' mode.
                    Case eCloudTables.tblRinge

                        ' tblRinge follows tblRingserien flags. The tblRingserien case only
                        ' fills timestamps, so those flags come from the missing-items pass or
                        ' were already set when the method started.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRinge", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ringserie IN (SELECT DISTINCT GUID_Ringserie FROM tblRingserien WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        ' Ring rows with NULL timestamps are filled whether or not they were
                        ' flagged above.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRinge", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRinge", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Unlike the master-data tables, FFH assessments are flagged in full on every
                    ' run, whatever the sync-all options.
                    Case eCloudTables.tblFFHBewertung

                        ' Each unflagged row is flagged and its Date_Service_Upload cleared, so
                        ' after this case every row passes the change test of the collection loop.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFFHBewertung", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFFHBewertung", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFFHBewertung", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Same as tblFFHBewertung: every row at 0 is flagged on each run, with no
                    ' sync-all test and no lock exclusion.
                    Case eCloudTables.tblFFHLRTBewertung

                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFFHLRTBewertung", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFFHLRTBewertung", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFFHLRTBewertung", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Only the timestamp fill runs for this table. No flagging statement exists
                    ' for it in this loop.
                    Case eCloudTables.tblRingserien

                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRingserien", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRingserien", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' tblAufnahme has no sync-all branch of its own. Its flags always come from
                    ' references by data and trash rows, in addition to earlier stages.
                    Case eCloudTables.tblAufnahme

                        ' Recordings referenced by flagged data rows are flagged in every mode,
                        ' including the rows that the sync-all-recordings update flagged above.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAufnahme", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Aufnahme IN (SELECT DISTINCT GUID_Group FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        ' Deleted data rows in tblTrash also pull in their recording through
                        ' GUID_Group.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAufnahme", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Aufnahme IN (SELECT DISTINCT GUID_Group FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                        ' The recording timestamp fill has no lock filter and covers unflagged
                        ' rows too.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAufnahme", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblAufnahme", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    Case eCloudTables.tblBeobachter

                        ' Locked observers (ID_Entity 3) are excluded in every branch, and
                        ' also from the timestamp fill below.
                        If _IsSyncAllMasterData Then
                            ' Sync-all for observers depends on _IsSyncAllMasterData, not on an
                            ' option of its own.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            ' Without sync-all, fifteen statements follow references to observers,
                            ' each one reading the flags left by the statements before it.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' This source reads tblAufnahme flags as they stand now, so it needs
                            ' tblAufnahme handled earlier in _CloudTables. The statement after it
                            ' covers the same link without that need.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblAufnahme WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 5000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Observers are reached through the recording of a flagged
                            ' tblDaten row directly. This does not rely on tblAufnahme having
                            ' been handled before this case.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblAufnahme WHERE GUID_Aufnahme IN (SELECT GUID_Group FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Assessments are flagged in full by their own cases. When those cases
                            ' come earlier in _CloudTables, this pulls in every unlocked observer
                            ' they name.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblFFHBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblFFHLRTBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' tblGeometrie names observers in four roles, GUID_Betreuer,
                            ' GUID_Paechter, GUID_Eigentuemer and GUID_Bearbeiter. Each role has
                            ' its own statement.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Betreuer FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Paechter FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Eigentuemer FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Bearbeiter FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Self-references follow: observers named in GUID_Ansprechberinger,
                            ' GUID_VerweisBeobachter and GUID_Replace of flagged observers are
                            ' flagged too. These reads already include the flags set by the
                            ' statements above.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Ansprechberinger FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_VerweisBeobachter FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' No loop repeats the self-reference statements. An observer reached
                            ' only through a row flagged by a later statement in this case is not
                            ' picked up by an earlier one.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Replace FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' The mapping is followed both ways: here parents of flagged
                            ' observers, in the next statement children of flagged observers.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_ParentBeobachter FROM tblBeobachterMapping WHERE GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblBeobachterMapping WHERE GUID_ParentBeobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0 AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        End If

                        ' The observer timestamp fill uses the same lock exclusion as the
                        ' flagging, so a locked observer with a NULL Date_Changed keeps it.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblBeobachter", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    Case eCloudTables.tblFiles

                        ' Flag_Service is only set on tblFiles when the column exists; the
                        ' timestamp fill below runs either way.
                        If _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", _App.Database.OLEDBTransaction) Then
                            ' Sync-all for files is its own option, separate from
                            ' _IsSyncAllMasterData.
                            If _IsSyncAllFiles Then
                                ' With the column present and sync-all set, every file row at 0 is
                                ' flagged. No lock exclusion applies to files.
                                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            Else
                                ' Files are reached only through tblFilesMapping.GUID_Parent,
                                ' from flagged tblDaten, tblTrash and tblGeometrie rows and
                                ' from the timeline and journal rows of flagged tblGeometrie
                                ' rows.
                                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_File IN (SELECT DISTINCT GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT DISTINCT GUID_Daten FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                                ' Deleted data rows are matched on their GUID_Daten against
                                ' GUID_Parent, the same column that links live data rows.
                                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_File IN (SELECT DISTINCT GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT DISTINCT GUID_Daten FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_File IN (SELECT DISTINCT GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                                ' Timeline and journal rows need no flag of their own. They count
                                ' whenever their GUID_Ort belongs to a flagged geometry.
                                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_File IN (SELECT DISTINCT GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT DISTINCT GUID_GeometrieTimeLine FROM tblGeometrieTimeLine WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & "))) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                                _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_File IN (SELECT DISTINCT GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT DISTINCT GUID_GeometrieJournal FROM tblGeometrieJournal WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & "))) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            End If
                        End If

                        ' Runs even without a Flag_Service column. The collection loop then skips
                        ' tblFiles, so these timestamps are filled but no file IDs are gathered.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblFiles", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    Case eCloudTables.tblGeometrie

                        ' With _IsSyncAllGeometrie set, every unlocked row at 0 was already
                        ' flagged above. The dependency updates would find no row left to
                        ' change.
                        If Not _IsSyncAllGeometrie Then
                            ' The assessment tables are flagged in full on every run. When they
                            ' come earlier in _CloudTables, every unlocked geometry they refer to
                            ' is flagged here.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Geometries follow flagged data and trash rows through their GUID_Ort
                            ' column.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' As in the observer case, tblAufnahme flags count only as they stand
                            ' now. The next statement reaches geometries through tblDaten groups
                            ' instead.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblAufnahme WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Like the observer case, this goes from flagged tblDaten rows
                            ' through tblAufnahme directly, so it does not need tblAufnahme
                            ' flags from this run.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblAufnahme WHERE GUID_Aufnahme IN (SELECT GUID_Group FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblHerkunft WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' GUID_Replace comes after all other sources, so the replacement
                            ' targets of geometries flagged earlier in this case are reached too.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Ort IN (SELECT DISTINCT GUID_Replace FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Called only without sync-all geometry and after every dependency
                            ' update of this case, so it sees all the flags they set.
                            SetFlagServiceForGeometrieParents()
                        End If

                        ' The geometry timestamp fill runs in both branches. Locked geometries
                        ' (ID_Entity 2) keep their NULL timestamps.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblGeometrie", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Regions have no lock exclusion in either branch or in the timestamp fill.
                    Case eCloudTables.tblRegionen

                        If _IsSyncAllMasterData Then
                            ' In sync-all mode every region row at 0 is flagged, and
                            ' SetFlagServiceForRegionParents is not called.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRegionen", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            ' Regions follow flagged tblGeometrie rows through
                            ' tblGeometrieRegionMapping, so this needs tblGeometrie handled
                            ' earlier in _CloudTables.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRegionen", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Region IN (SELECT DISTINCT GUID_Region FROM tblGeometrieRegionMapping WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Called only in the reference branch, after the mapping update, so
                            ' the regions flagged there are in place when it runs.
                            SetFlagServiceForRegionParents()
                        End If

                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRegionen", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblRegionen", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Locked origins (ID_Entity 4) are excluded in both branches and in the
                    ' timestamp fill.
                    Case eCloudTables.tblHerkunft

                        If _IsSyncAllMasterData Then
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0 AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            ' Origins follow flagged data rows through their GUID_Herkunft column.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' GUID_Replace runs last, so it sees the origins flagged through
                            ' tblDaten and tblTrash just above.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Herkunft IN (SELECT DISTINCT GUID_Replace FROM tblHerkunft WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0 AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        End If

                        ' The lock filter matches the one on the flagging statements, so locked
                        ' origins keep NULL timestamps.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblHerkunft", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    Case eCloudTables.tblMonitoringDaten

                        ' With _IsSyncAllMonitoring set, the update above already flagged
                        ' every row at 0. The next statement then changes nothing.
                        If _IsSyncAllMonitoring Then
                            ' Uses the same filter and values as the earlier sync-all monitoring
                            ' update.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblMonitoringDaten", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            ' Monitoring rows follow flagged tblDaten and tblTrash rows
                            ' through GUID_Daten.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblMonitoringDaten", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' Trash rows are matched on the same GUID_Daten column as live data
                            ' rows.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblMonitoringDaten", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Daten IN (SELECT GUID_Daten FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        End If

                        ' The monitoring timestamp fill runs in both branches and covers unflagged
                        ' rows too.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblMonitoringDaten", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblMonitoringDaten", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Collections have no lock exclusion. Without sync-all they follow tblDaten,
                    ' then tblTrash, then their own GUID_Replace.
                    Case eCloudTables.tblSammlung

                        If _IsSyncAllMasterData Then
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' The GUID_Replace step reads the flags the two statements above just
                            ' set.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Sammlung IN (SELECT DISTINCT GUID_Replace FROM tblSammlung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        End If

                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblSammlung", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Only tblDaten and tblTrash are followed here, with no GUID_Replace step.
                    Case eCloudTables.tblDatenbankherkunft

                        If _IsSyncAllMasterData Then
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDatenbankherkunft", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            ' Database origins follow flagged data rows through
                            ' GUID_Datenbankherkunft.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDatenbankherkunft", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Datenbankherkunft IN (SELECT DISTINCT GUID_Datenbankherkunft FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDatenbankherkunft", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Datenbankherkunft IN (SELECT DISTINCT GUID_Datenbankherkunft FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        End If

                        ' Filled in both branches, for every row with a NULL value.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDatenbankherkunft", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblDatenbankherkunft", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)

                    ' Literature has no lock exclusion in either branch.
                    Case eCloudTables.tblLiteratur

                        If _IsSyncAllMasterData Then
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        Else
                            ' A literature row is flagged when a flagged mapping row names it,
                            ' or when a mapping row ties it to a flagged tblDaten or tblTrash
                            ' row.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Literatur IN (SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' The mapping row here need not be flagged itself. Its GUID_Daten only
                            ' has to point at a flagged data row.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Literatur IN (SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Literatur IN (SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ")) AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                            ' GUID_Replace runs last, so it sees the literature flagged by the
                            ' three mapping statements above.
                            _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Flag_Service", clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ",Date_Service_Upload = NULL", "GUID_Literatur IN (SELECT DISTINCT GUID_Replace FROM tblLiteratur WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & ") AND Flag_Service=0", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        End If

                        ' The literature timestamp fill runs in both branches and covers unflagged
                        ' rows too.
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Date_Changed", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Changed IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                        _App.NetObjects.Access.UpdateFieldValue(_App.Database.OLEDBConnection, "tblLiteratur", "Date_Create", clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False), "Date_Create IS NULL", 1000, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, Nothing, True)
                End Select

            Next

            ' This loop turns the flags into the upload list. A row is taken only when
            ' Flag_Service=1 and its Date_Service_Upload is NULL or differs from Date_Changed.
            ' Example: a flagged row whose Date_Changed and Date_Service_Upload hold the same
            ' value is skipped; once Date_Changed moves on, or Date_Service_Upload is NULL, it
            ' is taken. Every flagging statement above also clears Date_Service_Upload, so a
            ' row flagged in this run passes the test even if it did not change.
            For i = 0 To _CloudTables.Count - 1

                ' The stop check comes before each table's query. IDs already added to
                ' _CloudTables for earlier tables are still there when this returns False.
                If _IsStopped Then
                    Call SyncStop()
                    Return False
                End If

                ' Tables without a Case here add no IDs. Each query filters only on Flag_Service
                ' and the timestamps, and lock entries are not checked again at this point.
                Select Case _CloudTables(i).CloudTable

                    Case eCloudTables.tblLockStatus
                        ' Each query returns the key column of its table, which is handed to
                        ' AddIDItems under that table. tblLockStatus yields GUID_Item and
                        ' tblTrash yields GUID_Daten.
                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Item AS GUID_Item FROM tblLockStatus WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        ' AddIDItems receives the enum value of the entry rather than the index i.
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblAtlas

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Atlas AS GUID_Atlas FROM tblAtlas WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        ' Atlas IDs come from GUID_Atlas. The AS alias keeps the column name in
                        ' the DataSet fixed to that name.
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblUser
                        ' With CanSyncUser false, tblUser adds no IDs even when rows are flagged.
                        If CloudFunctions.CanSyncUser Then
                            ' The Admin filter is repeated here, so Admin is left out of the
                            ' upload even when the missing-items pass flagged it.
                            dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_User AS GUID_User FROM tblUser WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL) AND NOT UPPER(Login) LIKE UPPER('Admin')", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                            _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)
                        End If

                    Case eCloudTables.tblAufnahme

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Aufnahme AS GUID_Aufnahme FROM tblAufnahme WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        ' Recordings are collected by GUID_Aufnahme, the same key that the
                        ' dependency statements for observers and geometries look up.
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblBeobachter

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Beobachter AS GUID_Beobachter FROM tblBeobachter WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    ' tblDaten is collected here even though the dependency pass has no case for
                    ' it. Its flags come from the missing-items pass, the sync-all updates or
                    ' earlier runs.
                    Case eCloudTables.tblDaten

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    ' Both assessment tables return GUID_Bewertung as their key column.
                    Case eCloudTables.tblFFHBewertung

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblFFHLRTBewertung

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblFiles

                        ' Continue For moves on to the next table, so dsDel and AddIDItems are
                        ' skipped for tblFiles when the column is missing. The column test runs
                        ' again here instead of reusing the earlier answer.
                        If Not _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", _App.Database.OLEDBTransaction) Then Continue For
                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_File AS GUID_File FROM tblFiles WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblGeometrie

                        ' Geometry IDs are taken from GUID_Ort, the key used throughout the
                        ' geometry statements above.
                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblHerkunft

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Herkunft AS GUID_Herkunft FROM tblHerkunft WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblMonitoringDaten

                        ' Monitoring rows are gathered by GUID_MonitoringDaten, although their
                        ' dependency link runs through GUID_Daten.
                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_MonitoringDaten AS GUID_MonitoringDaten FROM tblMonitoringDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblSammlung

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Sammlung AS GUID_Sammlung FROM tblSammlung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblDatenbankherkunft

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Datenbankherkunft AS GUID_Datenbankherkunft FROM tblDatenbankherkunft WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    ' tblTrash, like tblDaten, has no dependency case, so only the earlier stages
                    ' or earlier runs can flag it.
                    Case eCloudTables.tblTrash

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Daten AS GUID_Daten FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblLiteratur

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteratur WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblRegionen

                        ' Region IDs come from GUID_Region, the column matched against
                        ' tblGeometrieRegionMapping above.
                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Region AS GUID_Region FROM tblRegionen WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblImporte

                        ' The collection queries use the _CommandTimeOut field, while the updates
                        ' above pass _App.Database.CommandTimeOut.
                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Import AS GUID_Import FROM tblImporte WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    Case eCloudTables.tblRingserien

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Ringserie AS GUID_Ringserie FROM tblRingserien WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                    ' tblRinge is keyed by GUID_Ring here, while its dependency link runs through
                    ' GUID_Ringserie.
                    Case eCloudTables.tblRinge

                        dsDel = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                            "SELECT GUID_Ring AS GUID_Ring FROM tblRinge WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, dsDel)

                End Select

            Next

            ' Reached only when the collection loop has run for every table. A stop in that loop
            ' returns before this line.
            LogActionIntern("Upload-Datenpaket Anzahl wird ermittelt")
            ' _NumToUpload comes from CountWorkIDs. The count logged below is the separate sum
            ' of SendIDs_Count.
            _NumToUpload = _CloudTables.CountWorkIDs

            ' i2 is separate from i. The loop adds SendIDs_Count for every entry, including tables
            ' without a collection case.
            For i2 As Integer = 0 To _CloudTables.Count - 1
                ' Example: three tables holding 4, 0 and 1 IDs give 5, logged as "5 Elemente".
                NumToUpload += _CloudTables(i2).SendIDs_Count
            Next

            ' Zero, one and several items get separate messages for correct singular and
            ' plural.
            Select Case NumToUpload
                ' Zero is still a success. The method goes on to return True with empty upload
                ' lists.
                Case 0
                    LogActionIntern("Upload-Datenpaket erfolgreich zusammengestellt: keine Elemente zum Upload vorhanden")
                Case 1
                    LogActionIntern("Upload-Datenpaket erfolgreich zusammengestellt: 1 Element zum Upload vorhanden")
                Case Else
                    LogActionIntern("Upload-Datenpaket erfolgreich zusammengestellt: " & NumToUpload & " Elemente zum Upload vorhanden")
            End Select

            ' True means the lists are built. It says nothing about whether any ID was found.
            Return True

        Catch ex As Exception
            ' A failure in any phase ends here with False and only the message is logged.
            ' Updates already executed are not undone in this method.
            LogError(ex.Message, "UploadDataToCloudInit", 0, "")
            ' LogError gets ex.Message together with the method name. The stack trace is not
            ' passed on.
            Return False
        End Try


    End Function

#End Region

End Class
