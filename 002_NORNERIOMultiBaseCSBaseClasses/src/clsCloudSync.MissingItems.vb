' Builds items for which only GUIDs are at hand. CreateMissingOrte rebuilds location records from
' each GUID_Ort by reading stored fields from tblDaten and tblTrash. While it stores each
' location, it clears the tblLockStatus locks on that location and its data rows, then puts them
' back. SkipSwitchedOffLocks supplies the exclusion that keeps switched-off locks off during that
' restore. LoadMissingItems fetches items by GUID in batches through CloudService, saves them with
' CloudFunctions, then loads each dependent table in its own transaction. Errors go to LogError
' and the loops carry on; the event handlers at the end relay log and error events from
' _DataMaintenance and _CloudFunctions to this class's logging.
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsCloudSync
    Implements IDisposable

#Region "Enumerations"
    ''' <summary>
    ''' Every member has an explicit integer value, starting at NoAction = 0.
    ''' </summary>
    Public Enum eSyncStatus
        NoAction = 0
        IsStarted = 1
        Upload_Deleted = 2
        Upload = 3
        Download = 4
    End Enum

    ''' <summary>
    ''' Starts at 1, so 0 is not a value of any member.
    ''' </summary>
    Public Enum eCloudModus
        Synchronisation = 1
        OnlyUpload = 2
        OnlyDownload = 3
    End Enum

#End Region

#Region "Delegates"
    ''' <summary>
    ''' The error number comes before the message here, while LogError, as called in this class,
    ''' takes the message first.
    ''' </summary>
    Public Delegate Sub SyncErrorEventHandler(ByVal ErrNumber As Integer, ByVal ErrMessage As String)
    Public Delegate Sub LogDetailEventHandler(ByVal LogDetail As String)
    Public Delegate Sub LogActionEventHandler(ByVal sLog As String)
#End Region

#Region "Referenzen"
#End Region


    ''' <summary>
    ''' Reads only the first table of oDataset. A failure inside one row's inner Try is logged and
    ''' the loop goes on with the next row. A failure in that row's read or lock updates instead
    ''' reaches the outer catch and ends the whole loop.
    ''' </summary>
    Private Sub CreateMissingOrte(ByVal oDataset As DataSet)
        Try
            Dim sGUID_Ort As String
            Dim oDatentmp As DataSet
            Dim oOrt As clsOrt = Nothing
            Dim newLng As Double
            Dim newLat As Double
            Dim iRaster As Integer
            Dim iMTB As Integer
            Dim iMTBQ As Integer
            Dim sTmp As String

            For Each oRow As DataRow In oDataset.Tables(0).Rows

                'GUID_Ort
                sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Ort"), "").ToString.Trim
                If sGUID_Ort.Trim = "" Then Continue For

                ' The union lets a GUID whose data rows sit only in tblTrash still resolve. Only
                ' the first returned row is used below, so when the union yields rows with
                ' different values, row order decides which one wins.
                oDatentmp = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT Ortsbezeichnung,xWGS84,yWGS84,Biotop,ID_Toleranz,Hoehe,Region,MTB,MTBQ,Raster FROM tblDaten WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " UNION SELECT Ortsbezeichnung,xWGS84,yWGS84,Biotop,ID_Toleranz,Hoehe,Region,MTB,MTBQ,Raster FROM tblTrash WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If oDatentmp Is Nothing Then Continue For
                If oDatentmp.Tables(0).Rows.Count = 0 Then
                    'wurde gelöscht: Ignorieren
                    Continue For
                End If

                ' Copies each current nonzero lock type into ID_LockType_Tmp for the location and
                ' every tblDaten or tblTrash row that points at it. Rows already at 0 are not
                ' touched, so a type kept in Tmp for a switched-off lock survives.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE (GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")) AND ID_LockType <> ID_LockType_Tmp AND ID_LockType > 0", _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                ' Locks switched off (type 0, kept in ID_LockType_Tmp) are left out of the restore.
                Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")")
                ' Must run after the SkipSwitchedOffLocks query. Once every lock in this set is 0,
                ' a switched-off lock can no longer be told apart from an active one.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ")", _CommandTimeOut, _App.Database.OLEDBTransaction, True)

                Try
                ' One clsOrt is created on the first row and reused after that; for later rows
                ' only its GUID_Ort is reassigned before the fields below are set.
                If oOrt Is Nothing Then
                    oOrt = New clsOrt(_App, sGUID_Ort, False)
                Else
                    oOrt.GUID_Ort = sGUID_Ort
                End If

                ' Reset for each row so a value from the previous row cannot carry over when a
                ' field fails the number test. Coordinates have '.' replaced by ',' before the
                ' test and CDbl_DE, so '8.25' is tested and converted as '8,25'.
                newLng = 0
                newLat = 0
                iRaster = 0
                iMTB = 0
                iMTBQ = 0

                'xWGS84
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("xWGS84").ToString.Replace(".", ","), 0).ToString.Trim) Then newLng = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("xWGS84").ToString.Replace(".", ","), 0))
                'yWGS84
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("yWGS84").ToString.Replace(".", ","), 0).ToString.Trim) Then newLat = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("yWGS84").ToString.Replace(".", ","), 0))
                'Raster
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("Raster"), 0)) Then iRaster = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("Raster"), 0)
                'MTB
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("MTB"), 0)) Then iMTB = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("MTB"), 0)
                'MTBQ
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("MTBQ"), 0)) Then iMTBQ = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("MTBQ"), 0)


                With oOrt
                    .Ortsbezeichnung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("Ortsbezeichnung"), "")


                    ' Takes the first position source present: coordinates if either one is
                    ' nonzero (lng 0 with lat 51.3 still takes this branch), else MTB with Raster,
                    ' else MTB with MTBQ, else MTB alone. When none applies, no position call is
                    ' made. A non-numeric ID_Toleranz becomes '0' wherever sTmp is used.
                    If newLng <> 0 OrElse newLat <> 0 Then
                        sTmp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTmp) Then sTmp = "0"
                        .SetNewOrtWGS84(newLng, newLat, CType(sTmp, clsEnums.eToleranz))
                        ' This branch assigns the raw ID_Toleranz value, not the checked sTmp
                        ' passed to SetNewOrtWGS84 above.
                        .ID_Toleranz = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("ID_Toleranz"), 0)
                    ElseIf iRaster > 0 AndAlso iMTB > 0 Then
                        ' Raster takes precedence when both Raster and MTBQ are positive; each
                        ' goes in the same second argument.
                        .SetNewOrtTK25(iMTB, iRaster)
                        sTmp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTmp) Then sTmp = "0"
                        .ID_Toleranz = sTmp
                    ElseIf iMTBQ > 0 AndAlso iMTB > 0 Then
                        .SetNewOrtTK25(iMTB, iMTBQ)
                        sTmp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTmp) Then sTmp = "0"
                        .ID_Toleranz = sTmp
                    ElseIf iMTB > 0 Then
                        ' With only MTB present, an empty string is passed as the second argument.
                        .SetNewOrtTK25(iMTB, "")
                        sTmp = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("ID_Toleranz"), 0)
                        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTmp) Then sTmp = "0"
                        .ID_Toleranz = sTmp
                    End If

                    .Biotop = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("Biotop"), "")
                    ' CInt throws on a non-numeric Hoehe; the inner catch logs it and the Finally
                    ' still restores the locks.
                    .Hoehe = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDatentmp.Tables(0).Rows(0)("Hoehe"), 0))


                    ' Every location built here gets the same fixed parent GUID.
                    .GUID_Parent = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    .Store()

                End With
                Catch exOrt As Exception
                    ' Logged with error number 0 under this method's name; the outer catch uses
                    ' the same values.
                    LogError(exOrt.Message, "CreateMissingOrte", 0, "")
                Finally
                ' Puts the saved locks back. This runs also when building or storing the
                ' location throws; that error is logged and the remaining rows still run.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE (GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") OR GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True) & "))" & sKeepOff, _CommandTimeOut, _App.Database.OLEDBTransaction, True)
                End Try
            Next

        Catch ex As Exception
            LogError(ex.Message, "CreateMissingOrte", 0, "")
        End Try
    End Sub

    ''' <summary>
    ''' For each batch of GUIDs, fetches matching IDs from the server, loads and stores the full
    ''' rows, then loads each dependent table. A batch with no IDs, no rows or a failed store is
    ''' skipped. An exception outside the dependent-table Try ends all remaining batches at the
    ''' outer catch.
    ''' </summary>
    Private Sub LoadMissingItems(ByVal oDataset As DataSet, ByVal oCloudTable As clsCloudTable, ByVal SourceTableName As String)
        '##Summary Lädt Objekte, für die nur die GUIDs übergeben wurden
        Dim oDaten As DataSet = Nothing
        Dim oDatentmp As DataSet = Nothing
        Dim oDatentmpdep As DataSet = Nothing
        Dim sFilter As New Text.StringBuilder
        Dim iCount As Integer = 0

        Try
            ' A missing or empty dataset returns before any logging or CLOB call.
            If oDataset Is Nothing Then Exit Sub
            If oDataset.Tables(0).Rows.Count = 0 Then Exit Sub

            LogDetailIntern("Download: Fehlende Daten (" & oCloudTable.TableName & ", Quelle: " & SourceTableName & ")")

            Dim MemoFields As List(Of String)
            Dim MemoFieldsDependent As List(Of String)
            Dim oTables As New clsTables

            ' Memo fields of the main table are looked up once; those of each dependent table are
            ' looked up again for every batch.
            MemoFields = oTables.TableByName(oCloudTable.TableName).MemoFields_Upper
            _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            For i = 0 To oDataset.Tables(0).Rows.Count - 1
                ' Blank GUIDs are not added, but i still advances, so the last row still triggers
                ' a flush.
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataset.Tables(0).Rows(i).Item(oCloudTable.GUID_FieldName).ToString, "").ToString.Trim <> "" Then
                    If sFilter.Length > 0 Then sFilter.Append(",")
                    ' Braces are stripped and quotes doubled, so '{AB12}' goes into the list as
                    ' 'AB12'.
                    sFilter.Append("'" & oDataset.Tables(0).Rows(i).Item(oCloudTable.GUID_FieldName).ToString.Replace("{", "").Replace("}", "").Replace("'", "''") & "'")
                    iCount += 1
                End If

                ' A flush happens once 21 GUIDs are collected or on the last row. With 50
                ' non-blank rows, batches of 21, 21 and 8 are sent at i = 20, 41 and 49.
                If iCount > 20 OrElse i = oDataset.Tables(0).Rows.Count - 1 Then
                    iCount = 0
                    ' A flush with nothing collected, such as when only blank GUIDs follow the
                    ' last batch, sends no request.
                    If sFilter.Length = 0 Then
                        sFilter.Clear()
                        Continue For
                    End If

                    'Filter zusammenbauen
                    Dim sFilter2 As String = oCloudTable.GUID_FieldName & " IN (" & sFilter.ToString & ")"
                    LogDetailIntern("Download IDs: " & sFilter.ToString)
                    sFilter.Clear()


                    'Haupttabelle laden
                    oDatentmp = CloudService.DatenFromServerIDsByQuery(sFilter2, oCloudTable.TableName, oCloudTable.ID_FieldName)
                    ' Two-step fetch: the query returns matching IDs, and the next call loads full
                    ' rows by those IDs. An empty result at either step skips the batch along with
                    ' its dependent tables.
                    If oDatentmp Is Nothing Then Continue For
                    If oDatentmp.Tables(0).Rows.Count = 0 Then
                        'Von der Quelle nicht gefunden
                        Continue For
                    End If

                    oDaten = CloudService.DatenFromServerByIDs(oDatentmp, oCloudTable.TableName, oCloudTable.ID_FieldName, "")
                    If oDaten Is Nothing Then Continue For
                    ' When storing the main rows reports failure, the next line skips this batch's
                    ' dependent tables.
                    If oDaten.Tables(0).Rows.Count = 0 Then
                        'Konnte nicht geladen werden!!
                        Continue For
                    End If

                    'Item speichern
                    If Not CloudFunctions.DownloadDataFromCloudCompleted(oDaten, oDatentmp, oCloudTable, MemoFields) Then Continue For

                    'Abhängige Tabellen laden
                    If oCloudTable.CloudDependentTables.Count > 0 Then
                        ' Dependents are fetched against oDatentmp, the ID result of the main
                        ' query, not against the loaded rows in oDaten.
                        For a = 0 To oCloudTable.CloudDependentTables.Count - 1
                            MemoFieldsDependent = oTables.TableByName(oCloudTable.CloudDependentTables(a).TableName).MemoFields_Upper

                            'Einzeln speichern!!!
                            Try
                                'Daten für gesamte Objekte laden
                                '==========================================================================
                                'Bereits geladenen Sync-Objekte verwenden -> Obj.GUID_Parent = Obj.Item("GUID_Parent")
                                oDatentmpdep = CloudService.DatenFromServerDependent(oDatentmp, oCloudTable.TableName, oCloudTable.CloudDependentTables(a).TableName, oCloudTable.ID_FieldName, oCloudTable.CloudDependentTables(a).Parent_GUID_FieldName)
                                ' Continue For here belongs to the inner loop, so a missing or
                                ' empty result skips only this dependent table.
                                If oDatentmpdep Is Nothing Then Continue For
                                If oDatentmpdep.Tables(0).Rows.Count = 0 Then Continue For

                                ' Each dependent table gets its own transaction. A failure rolls
                                ' back only that table, is passed to LogError, and the next
                                ' table still loads.
                                _App.Database.BeginTransaction()
                                CloudFunctions.DownloadDataFromCloudDependentCompleted(oDatentmpdep, oCloudTable.CloudDependentTables(a), MemoFieldsDependent, True)
                                If _App.Database.HasTransaction Then _App.Database.CommitTransaction()
                            Catch ex3 As Exception
                                If _App.Database.HasTransaction Then _App.Database.RollbackTransaction()
                                LogError(ex3.Message, "LoadMissingItems", 0, "")
                            End Try
                        Next
                    End If
                End If
            Next

            ' Called again once all batches are done; an exception earlier skips this second call.
            _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

        Catch ex As Exception
            LogError(ex.Message, "LoadMissingItems", 0, "")
        End Try
    End Sub

    ''' <summary>
    ''' Of the tblLockStatus rows that match Condition, those whose lock is switched off
    ''' (ID_LockType 0, the type kept in ID_LockType_Tmp), as " AND NOT GUID_Item IN (...)"; ""
    ''' when there is none. Asked before locks are cleared for a write and added to the statement
    ''' that puts the types back, it keeps a switched-off lock off and its type kept.
    ''' </summary>
    Private Function SkipSwitchedOffLocks(ByVal Condition As String) As String
        Dim sList As New Text.StringBuilder
        ' Condition is placed inside parentheses as given, so its ORs stay grouped and do not
        ' bypass the two fixed tests. A row with lock type 0 and a positive Tmp counts as switched
        ' off because CreateMissingOrte's first update leaves Tmp unchanged on rows already at 0.
        For Each oRow As DataRow In _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Item FROM tblLockStatus WHERE (" & Condition & ") AND ID_LockType = 0 AND ID_LockType_Tmp > 0", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0).Rows
            If sList.Length > 0 Then sList.Append(",")
            sList.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow("GUID_Item").ToString, _App.Database.OLEDBConnection, ",", True))
        Next
        If sList.Length = 0 Then Return ""
        ' Two matches give ' AND NOT GUID_Item IN (g1,g2)', with each GUID in FormatGUID's form,
        ' to follow the caller's closing parenthesis.
        Return " AND NOT GUID_Item IN (" & sList.ToString & ")"
    End Function

    Private Sub _DataMaintenance_LogError(ErrMsg As String) Handles _DataMaintenance.LogError
        ' Passed on with error number -99 and an empty source.
        LogError("Error (Datenpflege): " & ErrMsg, "", -99, "")
    End Sub

    Private Sub _DataMaintenance_LogAction(LogMsg As String) Handles _DataMaintenance.LogAction
        ' The prefix marks actions that come from _DataMaintenance.
        LogActionIntern("Datenpflege: " & LogMsg)
    End Sub

    Private Sub _CloudFunctions_LogDetails(LogText As String) Handles _CloudFunctions.LogDetail
        ' Forwarded unchanged.
        LogDetailIntern(LogText)
    End Sub

    Private Sub _CloudFunctions_HasError(ErrorMessage As String, ErrorNumber As Integer, ErrorSource As String, DebugInfo As String) Handles _CloudFunctions.LogError
        ' Reorders the event's arguments into LogError's order: message, source, number, debug
        ' info.
        LogError(ErrorMessage, ErrorSource, ErrorNumber, DebugInfo)
    End Sub

End Class
