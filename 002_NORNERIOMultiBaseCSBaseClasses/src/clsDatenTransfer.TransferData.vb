' Copies records incrementally from the application's source database into a target table on a
' separate connection. The target's latest Date_Changed serves as the watermark for each run.
' TransferData first checks its settings, builds schema prefixes for both ends and lets CheckTable
' prepare the target structure. It then collects the IDs of changed source rows, grouped by their
' effective change date, and applies the deletions recorded in tblTrash and tblDeletedRecords.
' After that it fetches each date group in batches, removes the old target copies, rewrites the
' species and sex attributes and hands each batch to InsertRowsToTable. Progress, errors and
' cancellation pass through the LogAction and LogError events and the CancelRequested flag.
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components


Partial Public Class clsDatenTransfer


#Region "Methods"

#Region "Public"


#Region "Transfer"

    ''' <summary>
    ''' This runs one incremental transfer: it deletes trashed and deleted records, then reinserts
    ''' new and changed records grouped by date. It returns False when a prerequisite is missing, a
    ''' query or insert batch fails, a cancel is requested or an exception is thrown. Deletes that
    ''' already ran are not undone.
    ''' </summary>
    Public Function TransferData() As Boolean

        ' Both engine types are read from the live connections further down. The source type picks
        ' the source schema prefix; the target type picks the target prefix, the GUID formatting
        ' and the delete strategy.
        Dim intDBMS_Source As Standard.BaseClasses.Enums.eDBMS
        Dim intDBMS_Target As Standard.BaseClasses.Enums.eDBMS

        Dim strSchema As String = ""
        Dim strSchemaSource As String = ""
        Dim strBasisSQL As String
        Dim stbSQL As New Text.StringBuilder
        Dim stbDeleteGUIDs As New Text.StringBuilder
        Dim stbAddIDs As New Text.StringBuilder
        ' Holds _InsertedIDs.Count as it was at the last progress log line, so a new line is
        ' written only after more than 5000 further inserts.
        Dim intCounter As Integer = 0
        Dim strSQL As String = ""

        Dim udtField As udtFieldData
        Dim eRLField As clsEnums.eDataTransferField

        Dim blnGeomZ As Boolean = False
        Dim dstRecords As System.Data.DataSet
        Dim dstExisting As System.Data.DataSet
        ' Watermark for the run: the latest Date_Changed already in the target, or the fixed floor
        ' date when the target is empty or has no value. Every ">=" filter against the floor date
        ' selects all rows.
        Dim dtmLast As Date?
        Dim dtmLastChanged As Date?
        Dim dtmLastInserted As Date?
        ' True only when the target table holds no rows at all. It disables both deletion passes
        ' and the per-batch delete before insert, because an empty target has nothing to remove.
        Dim blnInitialTransfer As Boolean = False

        ' Key: effective change date. Value: the source ID_Daten values stamped with that date.
        ' SortedDictionary keeps the keys in ascending order, so older groups are inserted before
        ' newer ones.
        Dim dic As New SortedDictionary(Of Date, List(Of Integer))
        Dim intRecordCount As Integer

        ' Each missing prerequisite is logged and ends the run before _InsertedIDs is cleared or
        ' the target connection is used.
        If Me.Application Is Nothing Then
            RaiseEvent LogError("TransferData: Application nicht vorhanden.")
            Return False
        End If

        If Me.Connection Is Nothing Then
            RaiseEvent LogError("TransferData: Connection nicht vorhanden.")
            Return False
        End If

        If Me.TableName.Trim() = "" Then
            RaiseEvent LogError("TransferData: TableName nicht vorhanden.")
            Return False
        End If

        If Me.AttributFields.Count = 0 Then
            RaiseEvent LogError("TransferData: AttributFields nicht definiert.")
            Return False
        End If

        ' _InsertedIDs is reset on every run that passes the checks; its Count drives the progress
        ' log after each inserted batch.
        _InsertedIDs.Clear()

        Try

            ' Attributsfelder um AttributFieldsCaption auffüllen
            For Each eField As clsEnums.eDataTransferField In [Enum].GetValues(GetType(clsEnums.eDataTransferField))

                ' Only selected fields that have no caption yet get one from GetFieldData, so a
                ' caption set by the caller is kept.
                If AttributFields.Contains(eField) Then
                    If Not AttributFieldsCaption.ContainsKey(eField) Then
                        udtField = GetFieldData(eField)
                        AttributFieldsCaption.Add(eField, udtField.FieldName)
                    End If
                End If

            Next eField

            ' The SchemaName property itself is trimmed and given a trailing dot, so the change
            ' stays on the object after this call. It feeds the table prefix only when the target
            ' is SQL Server.
            Me.SchemaName = Me.SchemaName.Trim()


            If Not Me.SchemaName.EndsWith(".") Then
                Me.SchemaName = Me.SchemaName & "."
            End If

            ' The source engine comes from the application's own OLE DB connection and the target
            ' engine from Me.Connection, so the two may differ.
            intDBMS_Source = Me.Application.NetObjects.Access.DBMS(Me.Application.Database.OLEDBConnection)
            intDBMS_Target = Me.Application.NetObjects.Access.DBMS(Me.Connection)

            ' Oracle sources are addressed without a prefix. PostgreSQL and SQL Server sources use
            ' the connection's schema name, and any other engine also gets no prefix. A returned
            ' name such as abc becomes "abc." below.
            Select Case intDBMS_Source

                Case Standard.BaseClasses.Enums.eDBMS.eOracle : strSchemaSource = ""
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL : strSchemaSource = Me.Application.NetObjects.Access.GetSchemaName(Me.Application.Database.OLEDBConnection)
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer : strSchemaSource = Me.Application.NetObjects.Access.GetSchemaName(Me.Application.Database.OLEDBConnection)

            End Select

            If strSchemaSource.Trim() <> "" Then
                If Not strSchemaSource.Trim.EndsWith(".") Then
                    strSchemaSource = strSchemaSource.Trim & "."
                End If
            End If

            ' Only a SQL Server target is addressed as schema plus table; Oracle, PostgreSQL and
            ' any other engine use the bare TableName.
            Select Case intDBMS_Target

                Case Standard.BaseClasses.Enums.eDBMS.eOracle : strSchema = ""
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL : strSchema = ""
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer : strSchema = Me.SchemaName

            End Select

            If strSchema.Trim() <> "" Then
                If Not strSchema.Trim.EndsWith(".") Then
                    strSchema = strSchema.Trim() & "."
                End If
            End If


            ' The target structure must exist before the DCount and DMax calls below can query the
            ' table.
            If Not Me.CheckTable(intDBMS_Target, strSchema) Then
                RaiseEvent LogError("Die Tabellenstruktur konnte nicht vollständig erstellt werden.")
                Return False
            End If

            ' Any existing row makes this an incremental run. The watermark is the highest
            ' Date_Changed in the target, which holds the later of the source's two timestamps,
            ' because the row loop further down overwrites the timestamp before insertion.
            If Me.Application.NetObjects.Access.DCount(Me.Connection, "*", strSchema & Me.TableName) > 0 Then

                dtmLast = clsGlobalFunctions.DBValueToNullableDate(Me.Application.NetObjects.Access.DMax(Me.Connection, "Date_Changed", strSchema & Me.TableName, "", Me.CommandTimeOut))

                ' A non-empty target whose Date_Changed values are all null still runs
                ' incrementally, but from the floor date, so all source rows are selected again.
                If Not dtmLast.HasValue Then dtmLast = New Date(1753, 1, 1, 0, 0, 0)

                RaiseEvent LogAction("Erster Datentransfer: Nein")

                ' The year test keeps the floor value out of the log; only a real watermark is
                ' printed.
                If dtmLast.Value.Year > 1753 Then
                    RaiseEvent LogAction("Letztes Änderungsdatum: " & dtmLast.Value.ToString("dd.MM.yyyy HH:mm:ss"))
                End If

                blnInitialTransfer = False
            Else

                dtmLast = New Date(1753, 1, 1, 0, 0, 0)

                RaiseEvent LogAction("Erster Datentransfer: Ja")

                blnInitialTransfer = True
            End If

            ' ">=" rather than ">" selects rows stamped exactly at the watermark again. On
            ' incremental runs their old target copies are deleted before reinsertion further
            ' down.
            stbSQL.Clear()
            stbSQL.Append("SELECT tblDaten.ID_Daten AS ID_Daten, tblDaten.Date_Changed AS Date_Changed, ")
            stbSQL.Append("tblDaten.Date_Insert AS Date_Insert FROM tblDaten ")
            stbSQL.Append("WHERE (tblDaten.Date_Changed >= " & clsGlobalFunctions.FormatDate(dtmLast, Me.Application.Database.OLEDBConnection) & " OR tblDaten.Date_Insert >= " & clsGlobalFunctions.FormatDate(dtmLast, Me.Application.Database.OLEDBConnection) & ")")

            ' The caller's WhereClause is wrapped in parentheses so that an OR inside it cannot
            ' escape the date condition. The same clause is applied again in the batch query.
            If Me.WhereClause.Trim() <> "" Then
                stbSQL.Append(" AND (" & Me.WhereClause.Trim() & ") ")
            End If

            ' A Nothing result counts as a failed query and ends the run before anything is
            ' deleted in the target.
            dstRecords = Me.Application.Database.GetDataset(stbSQL.ToString())

            intRecordCount = 0

            If dstRecords Is Nothing Then
                RaiseEvent LogError("TransferData: GetDataset nicht erfolgreich. (" & stbSQL.ToString() & ")")
                Return False
            End If

            ' Each row is keyed by the later of Date_Changed and Date_Insert. For example, a row
            ' changed at T1 and inserted at a later T2 is filed under T2. Rows without
            ' Date_Changed are skipped and not counted, even when Date_Insert is set.
            For Each dtrBeob As System.Data.DataRow In dstRecords.Tables(0).Rows

                dtmLastChanged = clsGlobalFunctions.DBValueToNullableDate(dtrBeob("Date_Changed"))
                dtmLastInserted = clsGlobalFunctions.DBValueToNullableDate(dtrBeob("Date_Insert"))

                If Not dtmLastChanged.HasValue Then Continue For

                If dtmLastInserted.HasValue AndAlso dtmLastInserted > dtmLastChanged Then
                    dtmLastChanged = dtmLastInserted
                End If

                If Not dic.ContainsKey(dtmLastChanged.Value) Then
                    dic(dtmLastChanged.Value) = New List(Of Integer)
                End If

                ' A null ID_Daten is filed as 0 rather than dropped.
                dic(dtmLastChanged.Value).Add(clsGlobalFunctions.NZ(dtrBeob("ID_Daten"), 0))

                intRecordCount += 1

            Next dtrBeob

            ' Speicherplatz wieder freigeben
            If Not dstRecords Is Nothing Then
                ' The candidate dataset is released once its IDs are in dic, before the deletion
                ' passes load their own datasets into the same variable.
                dstRecords?.Dispose()
                dstRecords = Nothing
            End If

            ' The logged count is the number of grouped rows, which equals the number of IDs
            ' across all groups in dic.
            RaiseEvent LogAction("Datensätze zum Übertragen: " & intRecordCount)

            ' Gelöschte Beobachtungen (Papierkorb) löschen
            If blnInitialTransfer = False Then

                ' Trash entries stamped at or after the watermark are deleted from the target by
                ' GUID. Each GUID is formatted for the target engine and joined into a comma list.
                dstRecords = Me.Application.Database.GetDataset("SELECT GUID_Daten AS GUID_Daten FROM tblTrash WHERE Date_Changed >= " & clsGlobalFunctions.FormatDate(dtmLast, Me.Application.Database.OLEDBConnection))

                If dstRecords Is Nothing Then
                    RaiseEvent LogError("TransferData: GetDataset nicht erfolgreich. (tblTrash)")
                    Return False
                End If

                If Not dstRecords Is Nothing Then
                    If dstRecords.Tables(0).Rows.Count > 0 Then

                        RaiseEvent LogAction("Gelöschte Beobachtungen (Papierkorb) übertragen: " & dstRecords.Tables(0).Rows.Count)

                        stbDeleteGUIDs.Clear()

                        For Each dtrBeob As System.Data.DataRow In dstRecords.Tables(0).Rows
                            If stbDeleteGUIDs.Length > 0 Then stbDeleteGUIDs.Append(",")
                            stbDeleteGUIDs.Append(clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(dtrBeob("GUID_Daten").ToString(), ""), intDBMS_Target))

                            ' The list is flushed as soon as its length passes the target engine's
                            ' MaxQueryLength, and a new list starts. Whatever remains after the
                            ' loop is sent by the statement that follows.
                            If stbDeleteGUIDs.Length > Me.Application.NetObjects.Access.MaxQueryLength(intDBMS_Target) Then

                                strSQL = "DELETE FROM " & strSchema & Me.TableName & " WHERE GUID_Daten IN (" & stbDeleteGUIDs.ToString() & ")"

                                Me.Application.NetObjects.Access.Execute(Me.Connection, strSQL, Me.CommandTimeOut)
                                stbDeleteGUIDs.Clear()

                            End If
                        Next dtrBeob

                        ' Sends the GUIDs that did not reach the length limit inside the loop.
                        If stbDeleteGUIDs.Length > 0 Then

                            strSQL = "DELETE FROM " & strSchema & Me.TableName & " WHERE GUID_Daten IN (" & stbDeleteGUIDs.ToString() & ")"
                            Me.Application.NetObjects.Access.Execute(Me.Connection, strSQL, Me.CommandTimeOut)
                        End If

                    End If
                End If

                ' Speicherplatz wieder freigeben
                If Not dstRecords Is Nothing Then
                    dstRecords?.Dispose()
                    dstRecords = Nothing
                End If
            End If

            ' Gelöschte Datensätze löschen
            If blnInitialTransfer = False Then

                ' Same batching as the trash pass, but filtered on Delete_Date. GUID_DR is aliased
                ' to GUID_Daten so the loop reads the same column name as before.
                dstRecords = Me.Application.Database.GetDataset("SELECT GUID_DR AS GUID_Daten FROM tblDeletedRecords WHERE Delete_Date >= " & clsGlobalFunctions.FormatDate(dtmLast, Me.Application.Database.OLEDBConnection))

                If dstRecords Is Nothing Then
                    RaiseEvent LogError("TransferData: GetDataset nicht erfolgreich. (tblDeletedRecords)")
                    Return False
                End If

                If Not dstRecords Is Nothing Then

                    If dstRecords.Tables(0).Rows.Count > 0 Then

                        RaiseEvent LogAction("Gelöschte Beobachtungen (DeletedRecords) übertragen: " & dstRecords.Tables(0).Rows.Count)

                        stbDeleteGUIDs.Clear()

                        For Each dtrBeob As System.Data.DataRow In dstRecords.Tables(0).Rows
                            If stbDeleteGUIDs.Length > 0 Then stbDeleteGUIDs.Append(",")
                            stbDeleteGUIDs.Append(clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(dtrBeob("GUID_Daten").ToString(), ""), intDBMS_Target))

                            If stbDeleteGUIDs.Length > Me.Application.NetObjects.Access.MaxQueryLength(intDBMS_Target) Then

                                strSQL = "DELETE FROM " & strSchema & Me.TableName & " WHERE GUID_Daten IN (" & stbDeleteGUIDs.ToString() & ")"
                                Me.Application.NetObjects.Access.Execute(Me.Connection, strSQL, Me.CommandTimeOut)
                                stbDeleteGUIDs.Clear()
                            End If
                        Next dtrBeob

                        If stbDeleteGUIDs.Length > 0 Then

                            strSQL = "DELETE FROM " & strSchema & Me.TableName & " WHERE GUID_Daten IN (" & stbDeleteGUIDs.ToString() & ")"
                            Me.Application.NetObjects.Access.Execute(Me.Connection, strSQL, Me.CommandTimeOut)
                        End If

                    End If
                End If

                ' Speicherplatz wieder freigeben
                If Not dstRecords Is Nothing Then
                    dstRecords?.Dispose()
                    dstRecords = Nothing
                End If

            End If

            ' With no candidates, the run ends successfully after the deletion passes.
            If dic.Count > 0 Then

                ' The returned text is placed between "SELECT " and "WHERE" with no separator
                ' added, and strSchemaSource is handed to it for the source table names.
                strBasisSQL = GetBasisSQL(strSchemaSource)

                ' existiert in der Datenbank bereits ein Geometrie-Feld
                Select Case intDBMS_Target
                    ' Only PostgreSQL and SQL Server targets are checked for an existing GEOM
                    ' column; the flag is passed to every InsertRowsToTable call.
                    Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL,
                         Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        blnGeomZ = Application.NetObjects.Access.ExistField(Connection, strSchema & Me.TableName, "GEOM")
                    Case Else
                        blnGeomZ = False
                End Select

                stbAddIDs.Clear()

                ' Groups are visited in ascending date order; within a group the IDs keep the
                ' order in which they were read from the candidate query.
                For i As Integer = 0 To dic.Count - 1
                    For j As Integer = 0 To dic(dic.Keys(i)).Count - 1

                        If stbAddIDs.Length > 0 Then stbAddIDs.Append(",")

                        stbAddIDs.Append(dic(dic.Keys(i))(j))

                        ' A batch is sent when its ID text passes 9000 characters or at the last
                        ' ID of the current date group, so no batch spans two dates. For example,
                        ' a group of three short IDs yields one query with all three.
                        If stbAddIDs.Length > 9000 OrElse j = dic(dic.Keys(i)).Count - 1 Then

                            stbSQL.Clear()
                            stbSQL.Append("SELECT ")
                            stbSQL.Append(strBasisSQL)
                            stbSQL.Append("WHERE tblDaten.ID_Daten IN (" & stbAddIDs.ToString() & ") ")

                            If WhereClause.Trim() <> "" Then
                                stbSQL.Append("AND (" & WhereClause.Trim() & ") ")
                            End If

                            ' Newest effective date first, using the same later-of-two-dates rule
                            ' as the grouping.
                            stbSQL.Append("ORDER BY CASE WHEN tblDaten.Date_Insert IS NOT NULL AND tblDaten.Date_Insert > tblDaten.Date_Changed THEN tblDaten.Date_Insert ELSE tblDaten.Date_Changed END DESC")

                            ' Cleared before the query runs, so the next batch starts empty
                            ' whatever happens to this one.
                            stbAddIDs.Clear()

                            dstRecords = Application.Database.GetDataset(stbSQL.ToString())

                            If dstRecords Is Nothing Then
                                RaiseEvent LogError("TransferData: GetDataset nicht erfolgreich. (" & stbSQL.ToString() & ")")
                                ' The run ends here, so no later date group is processed.
                                Return False
                            End If

                            ' An empty result leaves only the j loop for this date group. The
                            ' outer loop then continues with the next date, and IDs of this group
                            ' after the current batch are not queried.
                            If dstRecords.Tables(0).Rows.Count = 0 Then
                                Exit For
                            End If

                            ' On incremental runs every GUID in the batch is removed from the
                            ' target first, so the insert below cannot collide with an older copy
                            ' of the same record.
                            If blnInitialTransfer = False Then

                                stbDeleteGUIDs.Clear()

                                ' für folgenden Abgleich die diskrepanten Daten löschen

                                For k As Integer = 0 To dstRecords.Tables(0).Rows.Count - 1

                                    If stbDeleteGUIDs.Length > 0 Then stbDeleteGUIDs.Append(",")

                                    ' Uses the same engine-specific GUID formatting as the
                                    ' deletion passes, so the IN list matches the target's column
                                    ' type.
                                    stbDeleteGUIDs.Append(clsGlobalFunctions.FormatGUID(dstRecords.Tables(0).Rows(k)("GUID_Daten").ToString(), intDBMS_Target))

                                    ' The cancel check runs per row, before any delete of this
                                    ' batch is sent.
                                    If CancelRequested Then
                                        RaiseEvent LogAction("Abbruch angefordert")
                                        Return False
                                    End If

                                    ' Flushes at 9000 characters or at the last row, so every row
                                    ' of the batch is covered by one of the delete statements.
                                    If stbDeleteGUIDs.Length > 9000 OrElse k = dstRecords.Tables(0).Rows.Count - 1 Then

                                        ' Prüfen, ob der Datensatz in der Zieldatenbank vorhanden ist.
                                        ' (Voraussätzung ist wird zurzeit nur bei Postgres durchgeführt)

                                        If intDBMS_Target = Standard.BaseClasses.Enums.eDBMS.ePostGreSQL Then

                                            ' For PostgreSQL targets, the GUIDs already present
                                            ' are read first, and only those are deleted. The list
                                            ' is then rebuilt from that result, and no delete runs
                                            ' when nothing matches.
                                            dstExisting = Me.Application.NetObjects.Access.GetDataSet(Me.Connection, "SELECT GUID_Daten AS GUID_Daten FROM " & strSchema & Me.TableName & " WHERE GUID_Daten IN (" & stbDeleteGUIDs.ToString() & ")",
                                                                                                     Me.CommandTimeOut, False, Nothing, True, 0)
                                            stbDeleteGUIDs.Clear()

                                            ' Prüfen, ob diese Daten gelöscht durch tblTrash gelöscht wurden,
                                            ' dann sind die beiden Tabellen in tblDaten und tblTrash nicht konsistent.
                                            If Not dstExisting Is Nothing AndAlso dstExisting.Tables(0).Rows.Count > 0 Then


                                                For Each dtrBeob As System.Data.DataRow In dstExisting.Tables(0).Rows
                                                    If stbDeleteGUIDs.Length > 0 Then stbDeleteGUIDs.Append(",")
                                                    stbDeleteGUIDs.Append(clsGlobalFunctions.FormatGUID(dtrBeob("GUID_Daten").ToString(), intDBMS_Target))
                                                Next dtrBeob

                                                ' Datensätze aus der Zieldatenbank unabhängig löschen
                                                ' da sie gleich auf jedenfall neu gerechnet und eingefügt werden.

                                                Me.Application.NetObjects.Access.Execute(Me.Connection, "DELETE FROM " & strSchema & Me.TableName & " WHERE GUID_Daten IN (" & stbDeleteGUIDs.ToString() & ")",
                                                                                         Me.CommandTimeOut)
                                            End If

                                        Else
                                            ' Datensätze aus der Zieldatenbank unabhängig löschen
                                            ' da sie gleich auf jedenfall neu gerechnet und eingefügt werden.

                                            Me.Application.NetObjects.Access.Execute(Me.Connection, "DELETE FROM " & strSchema & Me.TableName & " WHERE GUID_Daten IN (" & stbDeleteGUIDs.ToString() & ")",
                                                                                     Me.CommandTimeOut)
                                        End If

                                        ' Resets the list after either branch, so the next chunk
                                        ' of this batch starts empty.
                                        stbDeleteGUIDs.Clear()

                                    End If

                                Next k

                            End If

                            ' Rows are edited in place in the DataTable, and the same table is
                            ' then passed to InsertRowsToTable.
                            For Each dtrBeob As System.Data.DataRow In dstRecords.Tables(0).Rows

                                If CancelRequested Then
                                    RaiseEvent LogAction("Abbruch angefordert")
                                    Return False
                                End If

                                dtmLastInserted = clsGlobalFunctions.DBValueToNullableDate(dtrBeob("Date_Insert"))
                                dtmLastChanged = clsGlobalFunctions.DBValueToNullableDate(dtrBeob("Date_Changed"))

                                ' A row without Date_Changed skips all rewrites below but stays in
                                ' the table, so it is still inserted unchanged.
                                If Not dtmLastChanged.HasValue Then Continue For

                                If dtmLastInserted.HasValue AndAlso dtmLastInserted > dtmLastChanged Then
                                    ' The later insert date is stored as Date_Changed, so the
                                    ' target's maximum Date_Changed reflects both timestamps and
                                    ' serves as the next watermark.
                                    dtrBeob("Date_Changed") = dtrBeob("Date_Insert")
                                End If

                                ' ID_Geschlecht 1, 2 and 3 become fixed labels; any other value,
                                ' including null read as 0, becomes an empty string.
                                If AttributFields.Contains(clsEnums.eDataTransferField.Geschlecht) Then

                                    Select Case clsGlobalFunctions.NZ(dtrBeob("ID_Geschlecht"), 0)
                                        Case 1
                                            dtrBeob("Geschlecht") = "männlich"
                                        Case 2
                                            dtrBeob("Geschlecht") = "weiblich"
                                        Case 3
                                            dtrBeob("Geschlecht") = "unbekannt"
                                        Case Else

                                            dtrBeob("Geschlecht") = ""
                                    End Select
                                End If

                                ' The three species tests are tried in order and the first match
                                ' wins. The first two copy the _Negativ or _NichtKart variants of
                                ' each selected column over the normal columns.
                                If Me.Application.NetObjects.Functions.IsNegativNachweis(clsGlobalFunctions.NZ(dtrBeob("ID_Art"), 0)) Then

                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Deutsch) Then dtrBeob("Art_Deutsch") = "Negativnachweis: " & clsGlobalFunctions.NZ(dtrBeob("Art_Deutsch_Negativ"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Wissenschaftlich) Then dtrBeob("Art_Wissenschaftlich") = "Negativnachweis: " & clsGlobalFunctions.NZ(dtrBeob("Art_Wissenschaftlich_Negativ"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Autor) Then dtrBeob("Autor") = clsGlobalFunctions.NZ(dtrBeob("Autor_Negativ"), "")

                                    If AttributFields.Contains(clsEnums.eDataTransferField.Natura2000) Then dtrBeob("FFH") = clsGlobalFunctions.NZ(dtrBeob("FFH_Negativ"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.BNatSchG) Then dtrBeob("BNatSchG") = clsGlobalFunctions.NZ(dtrBeob("BNatSchG_Negativ"), "")

                                    ' Each number pairs one enum member with columns named from
                                    ' it. For example, 20003 checks RL_BB and, if it is selected,
                                    ' copies RL20003_Negativ into RL20003.
                                    For intRL As Integer = 20001 To 20017
                                        Select Case intRL
                                            Case 20001 : eRLField = clsEnums.eDataTransferField.RL_BW
                                            Case 20002 : eRLField = clsEnums.eDataTransferField.RL_BY
                                            Case 20003 : eRLField = clsEnums.eDataTransferField.RL_BB
                                            Case 20004 : eRLField = clsEnums.eDataTransferField.RL_HB
                                            Case 20005 : eRLField = clsEnums.eDataTransferField.RL_HH
                                            Case 20006 : eRLField = clsEnums.eDataTransferField.RL_HE
                                            Case 20007 : eRLField = clsEnums.eDataTransferField.RL_MV
                                            Case 20008 : eRLField = clsEnums.eDataTransferField.RL_NI
                                            Case 20009 : eRLField = clsEnums.eDataTransferField.RL_NW
                                            Case 20010 : eRLField = clsEnums.eDataTransferField.RL_RP
                                            Case 20011 : eRLField = clsEnums.eDataTransferField.RL_SL
                                            Case 20012 : eRLField = clsEnums.eDataTransferField.RL_SN
                                            Case 20013 : eRLField = clsEnums.eDataTransferField.RL_ST
                                            Case 20014 : eRLField = clsEnums.eDataTransferField.RL_SH
                                            Case 20015 : eRLField = clsEnums.eDataTransferField.RL_TH
                                            Case 20016 : eRLField = clsEnums.eDataTransferField.RL_DL
                                            Case 20017 : eRLField = clsEnums.eDataTransferField.RL_BE
                                        End Select

                                        ' Only selected red-list fields are overwritten;
                                        ' unselected RL columns keep the values from the base
                                        ' query.
                                        If AttributFields.Contains(eRLField) Then dtrBeob("RL" & intRL) = clsGlobalFunctions.NZ(dtrBeob("RL" & intRL & "_Negativ"), "")
                                    Next intRL

                                    ' ID_Gruppe falls back to 0, while the text columns fall back
                                    ' to an empty string.
                                    If AttributFields.Contains(clsEnums.eDataTransferField.SystemCode) Then dtrBeob("SystemCode") = clsGlobalFunctions.NZ(dtrBeob("SystemCode_Negativ"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Kuerzel) Then dtrBeob("Art_Kuerzel") = clsGlobalFunctions.NZ(dtrBeob("Art_Kuerzel_Negativ"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.ID_Gruppe) Then dtrBeob("ID_Gruppe") = clsGlobalFunctions.NZ(dtrBeob("ID_Gruppe_Negativ"), 0)
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Artengruppe) Then
                                        dtrBeob("Gruppe") = clsGlobalFunctions.NZ(dtrBeob("Gruppe_Negativ"), "")
                                        dtrBeob("Gruppe_wiss") = clsGlobalFunctions.NZ(dtrBeob("Gruppe_wiss_Negativ"), "")
                                    End If

                                ElseIf Me.Application.NetObjects.Functions.IsNichtKartiert(clsGlobalFunctions.NZ(dtrBeob("ID_Art"), 0)) Then

                                    ' Mirrors the negative-record branch, with a different label
                                    ' prefix and the _NichtKart source columns.
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Deutsch) Then dtrBeob("Art_Deutsch") = "Nicht kartierte Art: " & clsGlobalFunctions.NZ(dtrBeob("Art_Deutsch_NichtKart"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Wissenschaftlich) Then dtrBeob("Art_Wissenschaftlich") = "Nicht kartierte Art: " & clsGlobalFunctions.NZ(dtrBeob("Art_Wissenschaftlich_NichtKart"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Autor) Then dtrBeob("Autor") = clsGlobalFunctions.NZ(dtrBeob("Autor_NichtKart"), "")

                                    If AttributFields.Contains(clsEnums.eDataTransferField.Natura2000) Then dtrBeob("FFH") = clsGlobalFunctions.NZ(dtrBeob("FFH_NichtKart"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.BNatSchG) Then dtrBeob("BNatSchG") = clsGlobalFunctions.NZ(dtrBeob("BNatSchG_NichtKart"), "")

                                    For intRL As Integer = 20001 To 20017
                                        Select Case intRL
                                            Case 20001 : eRLField = clsEnums.eDataTransferField.RL_BW
                                            Case 20002 : eRLField = clsEnums.eDataTransferField.RL_BY
                                            Case 20003 : eRLField = clsEnums.eDataTransferField.RL_BB
                                            Case 20004 : eRLField = clsEnums.eDataTransferField.RL_HB
                                            Case 20005 : eRLField = clsEnums.eDataTransferField.RL_HH
                                            Case 20006 : eRLField = clsEnums.eDataTransferField.RL_HE
                                            Case 20007 : eRLField = clsEnums.eDataTransferField.RL_MV
                                            Case 20008 : eRLField = clsEnums.eDataTransferField.RL_NI
                                            Case 20009 : eRLField = clsEnums.eDataTransferField.RL_NW
                                            Case 20010 : eRLField = clsEnums.eDataTransferField.RL_RP
                                            Case 20011 : eRLField = clsEnums.eDataTransferField.RL_SL
                                            Case 20012 : eRLField = clsEnums.eDataTransferField.RL_SN
                                            Case 20013 : eRLField = clsEnums.eDataTransferField.RL_ST
                                            Case 20014 : eRLField = clsEnums.eDataTransferField.RL_SH
                                            Case 20015 : eRLField = clsEnums.eDataTransferField.RL_TH
                                            Case 20016 : eRLField = clsEnums.eDataTransferField.RL_DL
                                            Case 20017 : eRLField = clsEnums.eDataTransferField.RL_BE
                                        End Select

                                        If AttributFields.Contains(eRLField) Then dtrBeob("RL" & intRL) = clsGlobalFunctions.NZ(dtrBeob("RL" & intRL & "_NichtKart"), "")
                                    Next intRL

                                    If AttributFields.Contains(clsEnums.eDataTransferField.SystemCode) Then dtrBeob("SystemCode") = clsGlobalFunctions.NZ(dtrBeob("SystemCode_NichtKart"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Kuerzel) Then dtrBeob("Art_Kuerzel") = clsGlobalFunctions.NZ(dtrBeob("Art_Kuerzel_NichtKart"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.ID_Gruppe) Then dtrBeob("ID_Gruppe") = clsGlobalFunctions.NZ(dtrBeob("ID_Gruppe_NichtKart"), 0)
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Artengruppe) Then
                                        dtrBeob("Gruppe") = clsGlobalFunctions.NZ(dtrBeob("Gruppe_NichtKart"), "")
                                        dtrBeob("Gruppe_wiss") = clsGlobalFunctions.NZ(dtrBeob("Gruppe_wiss_NichtKart"), "")
                                    End If

                                ElseIf Me.Application.NetObjects.Functions.IsDummyArt(clsGlobalFunctions.NZ(dtrBeob("ID_Art"), 0)) Then

                                    ' Only the two name columns are rewritten, and both take the
                                    ' single Art_Dummy value with the same prefix.
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Deutsch) Then dtrBeob("Art_Deutsch") = "Nicht eingepflegte Art: " & clsGlobalFunctions.NZ(dtrBeob("Art_Dummy"), "")
                                    If AttributFields.Contains(clsEnums.eDataTransferField.Art_Wissenschaftlich) Then dtrBeob("Art_Wissenschaftlich") = "Nicht eingepflegte Art: " & clsGlobalFunctions.NZ(dtrBeob("Art_Dummy"), "")

                                End If
                            Next dtrBeob

                            ' Date_Insert Spalte entfernen
                            If dstRecords.Tables(0).Columns.Contains("Date_Insert") Then dstRecords.Tables(0).Columns.Remove("Date_Insert")

                            ' Datensätze in Zieldatenbank einfügen
                            If InsertRowsToTable(dstRecords.Tables(0), intDBMS_Target, strSchema, blnGeomZ) = False Then
                                ' The run ends here, so no later date group is processed.
                                RaiseEvent LogError("TransferData: InsertRowsToTable nicht erfolgreich")
                                Return False
                            End If

                            ' Logs progress once more than 5000 rows have been inserted since the
                            ' last progress line, then records the new baseline.
                            If _InsertedIDs.Count - intCounter > 5000 Then
                                RaiseEvent LogAction("Datensätze übertragen: " & _InsertedIDs.Count)
                                intCounter = _InsertedIDs.Count
                            End If

                            ' Speicherplatz wieder freigeben
                            If Not dstRecords Is Nothing Then
                                ' The batch dataset is released before the next batch reuses the
                                ' variable.
                                dstRecords?.Dispose()
                                dstRecords = Nothing
                            End If


                        End If
                    Next j
                Next i
            End If

            ' Reached only when every date group has been processed without a failed query, a
            ' failed insert or a cancel.
            Return True
        Catch ex As Exception
            ' Any exception, including one raised by the delete statements or by
            ' InsertRowsToTable, is logged with its message and turns into a False result.
            RaiseEvent LogError("TransferData: Fehler: " & ex.Message)
            Return False
        End Try
    End Function

#End Region

#End Region

#End Region

End Class
