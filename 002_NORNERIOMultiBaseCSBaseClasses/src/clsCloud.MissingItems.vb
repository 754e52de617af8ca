' Rebuilds location records and fetches missing rows from the cloud, as two private parts of the
' cloud sync class. CreateMissingOrte takes location GUIDs and reads each one's place data from
' tblDaten and tblTrash. It clears the lock types on that location and its data rows, stores a new
' clsOrt, then puts the saved lock types back. SkipSwitchedOffLocks lists the locks that were
' already switched off, so that the restore leaves them off. LoadMissingItems sends the GUIDs of a
' dataset to the server in batches, stores the rows it gets back, then fetches and stores their
' dependent tables.
Imports System.Data.OleDb
Imports System.Data
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS

Partial Public Class clsCloud
	Implements IDisposable

#Region "CreateMissingOrte"
    ''' <summary>
    ''' An exception while a location is built or stored is reported, and the next GUID follows.
    ''' Any other exception stops the loop for all remaining GUIDs and is not reported.
    ''' </summary>
    Private Sub CreateMissingOrte(ByVal oDataset As DataSet)
        Try
            ' A single clsOrt is created at the first usable GUID and reused for every later one,
            ' with only GUID_Ort reassigned.
            Dim oOrt As clsOrt = Nothing
            For Each myrow As DataRow In oDataset.Tables(0).Rows
                Dim sGUID_Ort As String = NZ(myrow("GUID_Ort"), "").ToString().Trim
                If sGUID_Ort.Trim = "" Then Continue For
                ' UNION merges identical rows from the live and trash tables, and only the first
                ' returned row is read below; the query sets no order between them.
                Dim oTmpDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT Ortsbezeichnung,xWGS84,yWGS84,Biotop,ID_Toleranz,Hoehe,Region,MTB,MTBQ,Raster FROM tblDaten WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " UNION SELECT Ortsbezeichnung,xWGS84,yWGS84,Biotop,ID_Toleranz,Hoehe,Region,MTB,MTBQ,Raster FROM tblTrash WHERE GUID_Ort=" + FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                If oTmpDataset Is Nothing Then Continue For

                If oTmpDataset.Tables(0).Rows.Count = 0 Then Continue For

                ' Saves the current lock type into ID_LockType_Tmp only where a lock is set (above
                ' 0) and differs from the saved copy. Example: a row with lock 2 and saved 0 gets
                ' saved 2, while a row with lock 0 and saved 3 keeps its 3.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE (GUID_Item=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")) AND ID_LockType <> ID_LockType_Tmp AND ID_LockType > 0", _CommandTimeOut, _App.Database.OLEDBTransaction)
                ' Locks switched off (type 0, kept in ID_LockType_Tmp) are left out of the restore.
                Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")")
                ' Zeroes every lock on the location and its data rows so that Store can write.
                ' This must follow SkipSwitchedOffLocks, because after it every row reads as
                ' switched off.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")", _CommandTimeOut, _App.Database.OLEDBTransaction)
                ' Errors from here on are reported per GUID, and the locks are still restored.
                Try

                If oOrt Is Nothing Then
                    oOrt = New clsOrt(_App, sGUID_Ort, False)
                Else
                    oOrt.GUID_Ort = sGUID_Ort
                End If

                ' A value that fails IsNumeric keeps its 0 here, which the branch choice below
                ' treats as absent.
                Dim dWGS84x As Double = 0
                Dim dWGS84y As Double = 0
                Dim iRaster As Integer = 0
                Dim iMTB As Integer = 0
                Dim iMTBQ As Integer = 0
                ' Dots are turned into commas before both the numeric check and CDbl, so "8.5" is
                ' checked and converted as "8,5".
                If IsNumeric(NZ(oTmpDataset.Tables(0).Rows(0)("xWGS84").ToString.Replace(".", ","), 0).ToString.Trim) Then dWGS84x = CDbl(NZ(oTmpDataset.Tables(0).Rows(0)("xWGS84").ToString.Replace(".", ","), 0))
                If IsNumeric(NZ(oTmpDataset.Tables(0).Rows(0)("yWGS84").ToString.Replace(".", ","), 0).ToString.Trim) Then dWGS84y = CDbl(NZ(oTmpDataset.Tables(0).Rows(0)("yWGS84").ToString.Replace(".", ","), 0))
                If IsNumeric(NZ(oTmpDataset.Tables(0).Rows(0)("Raster"), 0)) Then iRaster = CInt(NZ(oTmpDataset.Tables(0).Rows(0)("Raster"), 0))
                If IsNumeric(NZ(oTmpDataset.Tables(0).Rows(0)("MTB"), 0)) Then iMTB = CInt(NZ(oTmpDataset.Tables(0).Rows(0)("MTB"), 0))
                If IsNumeric(NZ(oTmpDataset.Tables(0).Rows(0)("MTBQ"), 0)) Then iMTBQ = CInt(NZ(oTmpDataset.Tables(0).Rows(0)("MTBQ"), 0))

                With oOrt
                    .Ortsbezeichnung = NZ(oTmpDataset.Tables(0).Rows(0)("Ortsbezeichnung"), "")

                    ' Coordinates win whenever either one is non-zero. If both are 0, the grid
                    ' fields decide, and if MTB is 0 as well, no location setter is called for
                    ' this GUID.
                    If dWGS84x <> 0 Or dWGS84y <> 0 Then
                        Dim sID_Toleranz As String = NZ(oTmpDataset.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not IsNumeric(sID_Toleranz) Then sID_Toleranz = "0"
                        .SetNewOrtWGS84(dWGS84x, dWGS84y, CType(CInt(sID_Toleranz), clsEnums.eToleranz))
                        .ID_Toleranz = CInt(NZ(oTmpDataset.Tables(0).Rows(0)("ID_Toleranz"), 0))
                    ElseIf iRaster > 0 And iMTB > 0 Then
                        .SetNewOrtTK25(iMTB, CStr(iRaster))
                        Dim sID_Toleranz As String = NZ(oTmpDataset.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not IsNumeric(sID_Toleranz) Then sID_Toleranz = "0"
                        .ID_Toleranz = CInt(sID_Toleranz)
                    ElseIf iMTBQ > 0 And iMTB > 0 Then
                        .SetNewOrtTK25(iMTB, CStr(iMTBQ))
                        Dim sID_Toleranz As String = NZ(oTmpDataset.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not IsNumeric(sID_Toleranz) Then sID_Toleranz = "0"
                        .ID_Toleranz = CInt(sID_Toleranz)
                    ElseIf iMTB > 0 Then
                        .SetNewOrtTK25(iMTB, "")
                        Dim sID_Toleranz As String = NZ(oTmpDataset.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not IsNumeric(sID_Toleranz) Then sID_Toleranz = "0"
                        .ID_Toleranz = CInt(sID_Toleranz)
                    End If
                    .Biotop = NZ(oTmpDataset.Tables(0).Rows(0)("Biotop"), "")
                    .Hoehe = NZ(oTmpDataset.Tables(0).Rows(0)("Hoehe"), 0)
                    ' Every location created here gets the same fixed parent GUID.
                    .GUID_Parent = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    ' Writes while the locks cleared above are still 0.
                    .Store()
                End With

                Catch exOrt As Exception
                    ' The error number is always reported as 0, and the source names this method.
                    _SyncErrorMessage = exOrt.Message
                    _SyncErrorNumber = 0
                    _SyncErrorSource = "CreateMissingOrte"
                    RaiseEvent SyncErrorIntern()
                Finally
                ' Puts back the lock types saved before Store, for the same set of rows. This
                ' runs even if an exception happens after the locks were cleared; that error is
                ' reported and the next GUID follows.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE (GUID_Item=" + FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) + " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & "))" & sKeepOff, _CommandTimeOut, _App.Database.OLEDBTransaction)
                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Of the tblLockStatus rows that match Condition, those whose lock is switched off
    ''' (ID_LockType 0, the type kept in ID_LockType_Tmp), as " AND NOT GUID_Item IN (...)"; ""
    ''' when there is none. Asked before locks are cleared for a write and added to the statement
    ''' that puts the types back, it keeps a switched-off lock off and its type kept.
    ''' </summary>
    Private Function SkipSwitchedOffLocks(ByVal Condition As String) As String
        ' Collects the formatted GUIDs as a comma-separated list for an IN clause.
        Dim sList As New Text.StringBuilder
        ' Condition is wrapped in parentheses, so an OR inside it cannot bind past the added AND
        ' terms. The saved type must be above 0, so rows with both values at 0 are not listed;
        ' restoring them changes nothing.
        For Each oRow As DataRow In _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Item FROM tblLockStatus WHERE (" & Condition & ") AND ID_LockType = 0 AND ID_LockType_Tmp > 0", _CommandTimeOut, False, _App.Database.OLEDBTransaction).Tables(0).Rows
            If sList.Length > 0 Then sList.Append(",")
            sList.Append(FormatGUID(oRow("GUID_Item").ToString, _App.Database.OLEDBConnection, ",", True))
        Next
        If sList.Length = 0 Then Return ""
        ' Two matches give " AND NOT GUID_Item IN (g1,g2)". The caller appends this after its own
        ' parenthesised condition.
        Return " AND NOT GUID_Item IN (" & sList.ToString & ")"
    End Function
#End Region
#Region "LoadMissingItems"
    ''' <summary>
    ''' Lädt fehlende Daten von der Cloud
    ''' </summary>
    Private Sub LoadMissingItems(ByVal oDataset As DataSet, ByVal oCloudTable As clsCloudTable)
        ' Only set when the table has dependent tables, and ANDed across all of them.
        Dim bTransactionSuccessfull As Boolean
        Dim sb As New Text.StringBuilder
        ' Counts the GUIDs in the current batch; at 21 the batch is sent.
        Dim iIDCount As Integer = 0

        Try
            ' A missing or empty dataset returns before anything is logged.
            If oDataset Is Nothing Then Exit Sub
            If oDataset.Tables(0).Rows.Count = 0 Then Exit Sub

            LogDetailIntern("Download (" & oCloudTable.TableName & ")")

            For i As Integer = 0 To oDataset.Tables(0).Rows.Count - 1
                ' Rows with an empty GUID add nothing, and are skipped unless they are the last
                ' row, which must still flush the batch.
                If Not NZ(oDataset.Tables(0).Rows(i)(oCloudTable.GUID_FieldName).ToString, "").ToString.Trim = "" Then
                    If sb.ToString = "" Then
                        ' Braces are stripped and each GUID is single-quoted, so the batch reads
                        ' 'a','b' for the IN list.
                        sb.Append("'" & oDataset.Tables(0).Rows(i)(oCloudTable.GUID_FieldName).ToString.Replace("{", "").Replace("}", "") + "'")
                    Else
                        sb.Append(",'" & oDataset.Tables(0).Rows(i)(oCloudTable.GUID_FieldName).ToString.Replace("{", "").Replace("}", "") & "'")
                    End If
                    iIDCount += 1
                ElseIf i < oDataset.Tables(0).Rows.Count - 1 Then
                    Continue For
                End If

                ' With 50 rows that all have GUIDs, batches are sent at rows 20 and 41 (21 IDs
                ' each) and at row 49 (8 IDs).
                If iIDCount > 20 Or i = oDataset.Tables(0).Rows.Count - 1 Then
                    iIDCount = 0
                    ' Happens when the last row has an empty GUID right after a batch was sent, so
                    ' there is nothing to query.
                    If sb.ToString.Trim = "" Then
                        sb.Clear()
                    Else
                        ' The batch text is cleared after this, so an empty server answer below
                        ' drops the batch and the loop goes on with the next row.
                        Dim sQuery As String = oCloudTable.GUID_FieldName & " IN (" & sb.ToString & ")"
                        LogDetailIntern("Download IDs: " & sb.ToString)
                        sb.Clear()

                        ' Server access takes two steps: this query returns the matching IDs, and
                        ' the next call fetches the full rows for those IDs.
                        Dim oTmpDatasetIDs As DataSet = Me._Cloud.DatenFromServerIDsByQuery(sQuery, Me._ServerUserName, Me._ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing), oCloudTable.TableName, oCloudTable.ID_FieldName)
                        If oTmpDatasetIDs Is Nothing Then Continue For
                        If oTmpDatasetIDs.Tables(0).Rows.Count = 0 Then Continue For

                        Dim oTmpDataset As DataSet = Me._Cloud.DatenFromServerByIDs(oTmpDatasetIDs, Me._ServerUserName, Me._ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing), oCloudTable.TableName, oCloudTable.ID_FieldName, "")
                        If oTmpDataset Is Nothing Then Continue For
                        If oTmpDataset.Tables(0).Rows.Count = 0 Then Continue For

                        ' Dependent tables are only fetched once the main rows are stored
                        ' successfully.
                        If DownloadDataFromCloudCompleted(oTmpDataset, oCloudTable) Then
                            If oCloudTable.CloudDependentTables.Count > 0 Then
                                bTransactionSuccessfull = True
                                ' Each dependent table is fetched for the same ID set, using its
                                ' own parent GUID field.
                                For l As Integer = 0 To oCloudTable.CloudDependentTables.Count - 1
                                    Dim oTmpDatasetDependent As DataSet = Me._Cloud.DatenFromServerDependent(oTmpDatasetIDs, Me._ServerUserName, Me._ServerPassword, GetApplicationGUID("MultiBaseCS", "", Nothing), oCloudTable.TableName, oCloudTable.CloudDependentTables(l).TableName, oCloudTable.ID_FieldName, oCloudTable.CloudDependentTables(l).Parent_GUID_FieldName)
                                    ' An empty or missing answer skips only this dependent table
                                    ' and leaves the success flag unchanged.
                                    If oTmpDatasetDependent Is Nothing Then Continue For
                                    If oTmpDatasetDependent.Tables(0).Rows.Count = 0 Then Continue For

                                    ' Each dependent table is written in its own transaction.
                                    _App.Database.BeginTransaction()

                                    ' And does not short-circuit, so every dependent table is
                                    ' still downloaded after one has failed; the flag only records
                                    ' that a failure happened.
                                    bTransactionSuccessfull = bTransactionSuccessfull And DownloadDataFromCloudDependentCompleted(oTmpDatasetDependent, oCloudTable.CloudDependentTables(l))

                                    ' Commits only if a transaction is still open after the
                                    ' download.
                                    If _App.Database.HasTransaction Then _App.Database.CommitTransaction()
                                Next

                                ' Logs when any dependent table failed to store.
                                If bTransactionSuccessfull = False Then
                                    LogDetailIntern("Download (" & oCloudTable.TableName & ", CloudDependentTables-Error")

                                    For Each oRow As DataRow In oTmpDataset.Tables(0).Rows
                                        Dim sTableName As String = oCloudTable.TableName
                                        Dim sCloudItemGUID As String = NZ(oRow(oCloudTable.GUID_FieldName).ToString, "")
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any exception ends the whole method, including the remaining batches, and is
            ' reported with this method as its source.
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "LoadMissingItems"
            RaiseEvent SyncErrorIntern()
        Finally
        End Try
    End Sub
#End Region


End Class
