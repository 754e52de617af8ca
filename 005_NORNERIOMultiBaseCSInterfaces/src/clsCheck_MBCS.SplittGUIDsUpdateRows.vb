' Sorts the GUIDs collected for one table into rows to insert and rows to update, then reports
' field-level differences for the rows to update. SplittGUIDs queries the target database in
' batches to see which GUIDs already exist, and writes the results back into GUIDs_Insert,
' GUIDs_Update and GUIDs_Locked. It also checks the tblDaten/tblTrash counterpart and
' tblDeletedRecords. CheckUpdateValues reads the GUIDs_Update list that SplittGUIDs fills, so it
' must run after SplittGUIDs for the same table. It passes batches of GUID filters to
' CheckUpdateRows, which compares source rows in _Dataset with target rows, adds one _Errors entry
' per changed field and then checks the dependent detail tables.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsCheck_MBCS

#Region "Constructor"

#End Region

#Region "Properties"
#End Region

#Region "Subs"
#End Region

#Region "Functions"
    ''' <summary>
    ''' Returns False only when the user cancels during a progress-tracked run, and True in every
    ''' other case, including when nothing needs splitting. A GUID found in the target table moves
    ''' from the insert candidates to the update list. A GUID found only in tblDeletedRecords is
    ''' dropped from the insert list. Every other GUID remains an insert.
    ''' </summary>
    Private Function SplittGUIDs(ByVal nTable As NORNERIO.MultiBaseCS.Tables.clsTables.eTables) As Boolean
        Dim sIDs As New System.Text.StringBuilder
        Dim dsData As DataSet
        Dim oTable As Tables.clsTable

        Dim sGUID As String
        Dim bInsertInTransaction As Boolean = True
        Dim sSQL As String
        Dim GUIDs_All As clsGUIDCollection
        Dim GUIDs As clsGUIDCollection
        Dim GUIDs_Done As clsGUIDCollection
        Dim GUIDs_Trash As clsGUIDCollection = Nothing
        Dim GUIDs_LockedItems As clsGUIDCollection = Nothing
        Dim KeyField As String
        Dim AllowRemoveLockedItems As Boolean = False

        ' Locked items are collected only for these three database systems and only when the user
        ' holds the lock right. For any other DBMS, AllowRemoveLockedItems stays False and no lock
        ' flags are gathered.
        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                AllowRemoveLockedItems = Application.UserRights.AllowLockItems
        End Select

        GUIDs_All = Me.GUIDs(nTable)

        ' With nothing to split, the existing insert and update lists for the table are left
        ' exactly as they are.
        If GUIDs_All.Count = 0 Then
            ' Keine GUIDs in der Liste
            '   Kann als vorhandene DS und neue DS übernommen werden
            Return True
        End If

        oTable = New NORNERIO.MultiBaseCS.Tables.clsTable(nTable)

        SetProgressText(oTable.TableName & ": Prüfe auf vorhandene Daten")

        ' An empty target table cannot contain any of the GUIDs, so every GUID becomes an insert
        ' without running the batched lookups, and the update list is reset to a new, empty
        ' collection.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", oTable.TableName, "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
            ' Keine DS vorhanden:
            '   Daten in der Liste können als neue DS übertragen werden
            GUIDs_Insert(nTable) = GUIDs_All
            GUIDs_Update(nTable) = New clsGUIDCollection(Application)
            Return True
        End If

        ' GUIDs_Done is the table's existing update collection, so GUIDs found below are added to
        ' what is already there. GUIDs is a copy, so removing found GUIDs from it does not disturb
        ' the indexed loop over GUIDs_All.
        GUIDs_Done = GUIDs_Update(nTable)
        GUIDs = GUIDs_All.Copy

        ' tblDaten and tblTrash check each other: GUIDs found in the counterpart table are
        ' collected into that table's update list.
        Select Case nTable
            Case Tables.clsTables.eTables.tblDaten
                GUIDs_Trash = GUIDs_Update(Tables.clsTables.eTables.tblTrash)
            Case Tables.clsTables.eTables.tblTrash
                GUIDs_Trash = GUIDs_Update(Tables.clsTables.eTables.tblDaten)
        End Select

        ' Lock status is tracked only for these five tables; for all other tables
        ' GUIDs_LockedItems stays Nothing and the lock join below is not used.
        Select Case nTable
            Case Tables.clsTables.eTables.tblBeobachter, Tables.clsTables.eTables.tblDaten, Tables.clsTables.eTables.tblGeometrie, Tables.clsTables.eTables.tblHerkunft, Tables.clsTables.eTables.tblTrash
                GUIDs_LockedItems = GUIDs_Locked(nTable)
        End Select

        ' Progress steps and the cancel check run only for 1000 or more GUIDs; a smaller run
        ' cannot be cancelled inside this loop.
        If GUIDs_All.Count < 1000 Then bInsertInTransaction = False
        If bInsertInTransaction Then SetProgressValues(GUIDs_All.Count, 0)

        KeyField = oTable.GUIDFieldName

        For lCounter As Integer = 0 To GUIDs_All.Count - 1

            If bInsertInTransaction Then
                _Progress?.PerformStep()

                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If
            End If

            ' Builds a comma-separated list of GUIDs formatted for the current connection, used as
            ' the IN list of the batch queries.
            If sIDs.ToString.Trim = "" Then
                sIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDs_All.Item(lCounter), Application.Database.OLEDBConnection, ",", True))
            Else
                sIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDs_All.Item(lCounter), Application.Database.OLEDBConnection, ",", True))
            End If

            ' A batch is sent once the list exceeds MaxQueryLength or the last GUID has been
            ' appended. Because the test follows the append, a batch can exceed the limit by one
            ' entry. For example, with a limit of 1000 and entries of 40 characters including the
            ' comma, the query fires at the 26th entry, at 1040 characters.
            If sIDs.ToString.Length > Application.Database.MaxQueryLength Or lCounter = GUIDs_All.Count - 1 Then

                Select Case nTable
                    Case Tables.clsTables.eTables.tblBeobachter, Tables.clsTables.eTables.tblDaten, Tables.clsTables.eTables.tblGeometrie, Tables.clsTables.eTables.tblHerkunft, Tables.clsTables.eTables.tblTrash
                        ' The LEFT OUTER JOIN keeps rows that have no lock status entry; for them
                        ' ID_LockType comes back null.
                        sSQL = "SELECT " & KeyField & " AS " & KeyField & ", ID_LockType AS ID_LockType FROM " & oTable.TableName & " LEFT OUTER JOIN tblLockStatus ON " & oTable.TableName & "." & KeyField & "=tblLockStatus.GUID_Item WHERE " & KeyField & " IN (" & sIDs.ToString & ")"
                    Case Else
                        sSQL = "SELECT " & KeyField & " AS " & KeyField & " FROM " & oTable.TableName & " WHERE " & KeyField & " IN (" & sIDs.ToString & ")"
                End Select

                dsData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                ' Each returned row means the GUID exists in the target table, so it becomes an
                ' update and is no longer an insert candidate.
                For Each oRow As DataRow In dsData.Tables(0).Rows

                    sGUID = NZ(oRow(KeyField), "").ToString

                    If sGUID.Trim = "" Then
                        Continue For
                    End If

                    GUIDs_Done.Add(sGUID)
                    GUIDs.Remove(sGUID)

                    ' A row counts as locked only when ID_LockType is greater than zero; a null
                    ' from the outer join becomes 0 through NZ and is not counted.
                    If AllowRemoveLockedItems Then
                        Select Case nTable
                            Case Tables.clsTables.eTables.tblBeobachter, Tables.clsTables.eTables.tblDaten, Tables.clsTables.eTables.tblGeometrie, Tables.clsTables.eTables.tblHerkunft, Tables.clsTables.eTables.tblTrash
                                If NZ(oRow("ID_LockType"), 0) > 0 Then
                                    GUIDs_LockedItems.Add(sGUID)
                                End If
                        End Select
                    End If

                Next

                ' Behandlung des Trash: Dieser wird bei Identifikation über GUID_Daten abgeprüt.
                '   Wird die GUID von tblTrash an "falscher" Stelle in GUIDs benötigt, wird sie dort als vorhanden gemeldet

                Select Case nTable
                    ' A tblDaten GUID that already sits in tblTrash is added to the tblTrash
                    ' update list and removed from the inserts, so it is not also inserted into
                    ' tblDaten.
                    Case Tables.clsTables.eTables.tblDaten
                        dsData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten, ID_LockType AS ID_LockType FROM tblTrash LEFT OUTER JOIN tblLockStatus ON tblTrash.GUID_Daten=tblLockStatus.GUID_Item WHERE GUID_Daten IN (" & sIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                        For Each oRow As DataRow In dsData.Tables(0).Rows

                            sGUID = NZ(oRow(KeyField), "").ToString

                            If sGUID.Trim = "" Then
                                Continue For
                            End If

                            GUIDs_Trash.Add(sGUID)
                            GUIDs.Remove(sGUID)

                            If AllowRemoveLockedItems Then
                                If NZ(oRow("ID_LockType"), 0) > 0 Then GUIDs_LockedItems.Add(sGUID)
                            End If

                        Next
                    ' The mirror case: a tblTrash GUID already present in tblDaten goes to the
                    ' tblDaten update list and is not inserted into tblTrash.
                    Case Tables.clsTables.eTables.tblTrash
                        dsData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten, ID_LockType AS ID_LockType FROM tblDaten LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item WHERE GUID_Daten IN (" & sIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                        For Each oRow As DataRow In dsData.Tables(0).Rows

                            sGUID = NZ(oRow(KeyField), "").ToString

                            If sGUID.Trim = "" Then
                                Continue For
                            End If

                            GUIDs_Trash.Add(sGUID)
                            GUIDs.Remove(sGUID)

                            If AllowRemoveLockedItems Then
                                If NZ(oRow("ID_LockType"), 0) > 0 Then GUIDs_LockedItems.Add(sGUID)
                            End If

                        Next
                End Select

                ' Überprüfung, ob Daten gelöscht wurden
                Select Case nTable
                    ' GUIDs recorded in tblDeletedRecords are removed only from the insert list. A
                    ' GUID that is both present in the target table and recorded as deleted
                    ' therefore stays in the update list.
                    Case Tables.clsTables.eTables.tblAtlas,
                        Tables.clsTables.eTables.tblAufnahme,
                        Tables.clsTables.eTables.tblBeobachter,
                        Tables.clsTables.eTables.tblDaten,
                        Tables.clsTables.eTables.tblGeometrie,
                        Tables.clsTables.eTables.tblHerkunft,
                        Tables.clsTables.eTables.tblLiteratur,
                        Tables.clsTables.eTables.tblRegionen,
                        Tables.clsTables.eTables.tblSammlung,
                        Tables.clsTables.eTables.tblTrash
                        dsData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_DR AS GUID_DR FROM tblDeletedRecords WHERE GUID_DR IN (" & sIDs.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                        For Each oDeletedRecord As DataRow In dsData.Tables(0).Rows

                            sGUID = NZ(oDeletedRecord("GUID_DR"), "").ToString

                            If sGUID.Trim = "" Then
                                Continue For
                            End If

                            GUIDs.Remove(sGUID)

                        Next
                End Select

                ' Clearing the buffer starts the next batch empty, so the Trim test above appends
                ' its first GUID without a leading comma.
                sIDs.Clear()

            End If

        Next

        ' In die neuen GUIDs die verbliebenen übertragen. Verbliebene sind jene, die nicht als gelöscht oder vorhanden identifiziert wurden
        GUIDs_Insert(nTable) = GUIDs
        ' The leftover copy becomes the insert list, and the accumulated update collection is
        ' stored back for this table.
        GUIDs_Update(nTable) = GUIDs_Done
        ' The counterpart list collected during the batches is stored under the other table, where
        ' CheckUpdateValues for that table will read it.
        Select Case nTable
            Case Tables.clsTables.eTables.tblDaten
                GUIDs_Update(Tables.clsTables.eTables.tblTrash) = GUIDs_Trash
            Case Tables.clsTables.eTables.tblTrash
                GUIDs_Update(Tables.clsTables.eTables.tblDaten) = GUIDs_Trash
        End Select
        ' Lock results are stored only for the five tables that were checked for locks.
        Select Case nTable
            Case Tables.clsTables.eTables.tblBeobachter, Tables.clsTables.eTables.tblDaten, Tables.clsTables.eTables.tblGeometrie, Tables.clsTables.eTables.tblHerkunft, Tables.clsTables.eTables.tblTrash
                GUIDs_Locked(nTable) = GUIDs_LockedItems
        End Select

        Return True

    End Function


    ''' <summary>
    ''' Returns False only when the user cancels, either here or inside CheckUpdateRows. Detected
    ''' differences do not make it fail; they are reported through _Errors.
    ''' </summary>
    Private Function CheckUpdateValues(ByVal nTable As NORNERIO.MultiBaseCS.Tables.clsTables.eTables) As Boolean
        Dim oTable As Tables.clsTable
        Dim GUIDs As clsGUIDCollection

        Dim MaxQueryLength As Integer
        Dim FieldValues As New System.Text.StringBuilder
        Dim ImportFieldsSQL_Target As String
        Dim sExcludeFields_UpdateRefMaster As New List(Of String)

        oTable = New NORNERIO.MultiBaseCS.Tables.clsTable(nTable)

        ' The update list filled by SplittGUIDs for this table; if it is empty, no comparison is
        ' needed.
        GUIDs = GUIDs_Update(nTable)

        If GUIDs.Count = 0 Then
            ' Keine GUIDs in der Liste
            '   Kann als vorhandene DS und neue DS übernommen werden
            Return True
        End If

        SetProgressText(oTable.TableName & ": Prüfe auf Änderungen an Datensätzen")

        SetProgressValues(GUIDs.Count, 0)

        ' The target field list is built once and reused for every batch query made in
        ' CheckUpdateRows.
        ImportFieldsSQL_Target = oTable.FieldsSQL("", False, False, Application.Database.DBMS, Nothing)

        sExcludeFields_UpdateRefMaster.Add("Date_Changed")
        sExcludeFields_UpdateRefMaster.Add("Date_Service_Upload")
        sExcludeFields_UpdateRefMaster.Add("Date_Service_Download")
        sExcludeFields_UpdateRefMaster.Add("UpdateRef")
        sExcludeFields_UpdateRefMaster.Add("Flag_Service")
        sExcludeFields_UpdateRefMaster.Add("Flag_DownloadQuery")
        sExcludeFields_UpdateRefMaster.Add("Flag_LastImport")
        Select Case nTable
            Case Tables.clsTables.eTables.tblAtlas
                sExcludeFields_UpdateRefMaster.Add("ID_Atlas")
                sExcludeFields_UpdateRefMaster.Add("Flag_Visible")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblSammlung
                sExcludeFields_UpdateRefMaster.Add("ID_Sammlung")
                sExcludeFields_UpdateRefMaster.Add("Flag_Visible")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblRegionen
                sExcludeFields_UpdateRefMaster.Add("ID_Region")
                sExcludeFields_UpdateRefMaster.Add("Flag_Visible")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblHerkunft
                sExcludeFields_UpdateRefMaster.Add("ID_Herkunft")
                sExcludeFields_UpdateRefMaster.Add("Flag_Visible")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblBeobachter
                sExcludeFields_UpdateRefMaster.Add("ID_Beobachter")
                sExcludeFields_UpdateRefMaster.Add("Flag_Visible")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblDaten
                sExcludeFields_UpdateRefMaster.Add("ID_Daten")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblTrash
                sExcludeFields_UpdateRefMaster.Add("ID_Daten")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblGeometrie
                sExcludeFields_UpdateRefMaster.Add("ID_Ort")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblAufnahme
                sExcludeFields_UpdateRefMaster.Add("ID_Aufnahme")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblFFHBewertung
                sExcludeFields_UpdateRefMaster.Add("ID_Bewertung")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblFFHLRTBewertung
                sExcludeFields_UpdateRefMaster.Add("ID_Bewertung")
                sExcludeFields_UpdateRefMaster.Add("GUID_Import")
            Case Tables.clsTables.eTables.tblFilterDaten
                sExcludeFields_UpdateRefMaster.Add("GUID_Parent")
        End Select

        ' For tblDaten the batch limit is halved, and CInt rounds the result. For example, a limit
        ' of 8001 gives 4000.5, which rounds to 4000.
        Select Case nTable
            Case Tables.clsTables.eTables.tblDaten
                MaxQueryLength = CInt(Application.Database.MaxQueryLength / 2)
            Case Else
                MaxQueryLength = Application.Database.MaxQueryLength
        End Select

        For lCounter As Integer = 0 To GUIDs.Count - 1

            _Progress?.PerformStep()

            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            ' These strings are DataTable.Select filter expressions run against the in-memory
            ' _Dataset, not SQL. That is why each GUID is wrapped in Convert(..., 'System.Guid')
            ' and stripped of braces.
            If FieldValues.Length > 0 Then
                FieldValues.Append(",")
            End If

            FieldValues.Append("Convert('" & (FormatGUID_Std(GUIDs.Item(lCounter))).Replace("{", "").Replace("}", "") & "', 'System.Guid')")
            ' The batch is flushed once it passes the limit or at the last GUID. A False result
            ' from CheckUpdateRows means the user cancelled, and it stops the whole run.
            If FieldValues.ToString.Length > MaxQueryLength Or lCounter = GUIDs.Count - 1 Then
                If Not CheckUpdateRows(oTable, FieldValues.ToString, ImportFieldsSQL_Target) Then Return False

                FieldValues.Clear()
            End If

        Next

        Return True
    End Function

    ''' <summary>
    ''' Select_Source is a filter expression for the in-memory source table. The same batch is then
    ''' re-formatted for the database to fetch the matching target rows in one query. Returns False
    ''' only on cancellation.
    ''' </summary>
    Private Function CheckUpdateRows(ByVal oTable As NORNERIO.MultiBaseCS.Tables.clsTable, ByVal Select_Source As String, ByVal sSQL_Fields_Target As String) As Boolean
        Dim oRows As DataRow()
        Dim oSelect_Source_DR As DataRow
        Dim dsData As DataSet
        Dim ID_Source As New System.Text.StringBuilder

        Dim sExcludeFields_Equal As List(Of String)
        Dim sGUID_Update As String = ""
        Dim oRow_Target As DataRow = Nothing
        Dim oChanges As List(Of clsDataRowChangeItem) = Nothing

        ' GUIDs that are not present in the source table simply yield no rows here; a batch that
        ' matches nothing returns True without querying the database.
        oRows = _Dataset.Tables(oTable.TableName).Select(oTable.GUIDFieldName & " IN (" & Select_Source & ")")

        If oRows Is Nothing Then
            Return True
        End If

        If oRows.Count = 0 Then
            Return True
        End If

        ' die obigen Felder vergleichen und Informieren, wenn sich die Daten geändert haben

        ID_Source.Clear()
        ' Re-formats the key of each matched source row for the database connection, building the
        ' IN list for the target query and for the detail checks below.
        For Each oSelect_Source_DR In oRows

            If ID_Source.Length > 0 Then
                ID_Source.Append(",")
            End If

            ID_Source.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NZ(oSelect_Source_DR(oTable.GUIDFieldName), "").ToString, Application.Database.OLEDBConnection, ",", True))

        Next

        ' A single query fetches every target row for the batch; each source row is then paired
        ' with its target row by key value.
        dsData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT " & sSQL_Fields_Target & " FROM " & oTable.TableName & " WHERE " & oTable.GUIDFieldName & " IN (" & ID_Source.ToString & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        ' The fields returned here are left out of the equality test for this table.
        sExcludeFields_Equal = Application.NetObjects.Functions.GetExcludeFieldsEqual(oTable.Table)

        For Each oSource_DR As DataRow In oRows

            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            ' The key's data type decides the lookup column: GUID tables are matched on
            ' GUIDFieldName, and integer-keyed tables on KeyFieldName. A source row with an empty
            ' key, or with no target row, is skipped.
            Select Case oTable.KeyFieldDataType.Name.Trim.ToLower
                Case ("GUID").ToLower
                    sGUID_Update = NZ(oSource_DR(oTable.GUIDFieldName), "").ToString ' GUID
                    If sGUID_Update.Trim = "" Then
                        Continue For
                    End If
                    oRow_Target = GetFirstDataRow(dsData, oTable.GUIDFieldName, sGUID_Update)
                    If oRow_Target Is Nothing Then
                        Continue For
                    End If

                Case ("Int32").ToLower, ("Int64").ToLower, ("Int").ToLower
                    sGUID_Update = NZ(oSource_DR(oTable.KeyFieldName), "").ToString ' GUID
                    If sGUID_Update.Trim = "" Then
                        Continue For
                    End If
                    oRow_Target = GetFirstDataRow(dsData, oTable.KeyFieldName, sGUID_Update)
                    If oRow_Target Is Nothing Then
                        Continue For
                    End If
            End Select

            ' Import GUIDs in the source row are replaced using _GUIDs_Replace before the
            ' comparison, so the comparison sees the row after replacement.
            Application.NetObjects.Functions.ReplaceImportGUIDs(oTable.Table, oSource_DR, _GUIDs_Replace, False)

            ' When the rows differ, each change item becomes one ChangedItems entry in _Errors,
            ' with the value shown as "old -> new".
            If Not Application.NetObjects.Functions.IsDataRowEqual(oTable.Table, sGUID_Update, oSource_DR, oRow_Target, sExcludeFields_Equal, oChanges) Then

                For Each oChange As clsDataRowChangeItem In oChanges

                    _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = "Datensatz geändert",
                            .TableName = oTable.TableName,
                            .ErrorFieldName = oChange.ColumnName,
                            .ErrorFieldValue = oChange.OldValue & " -> " & oChange.NewValue,
                            .KeyFieldName = oTable.KeyFieldName,
                            .KeyValue = sGUID_Update,
                            .Type = clsEnums.eCheckMBCSItemType.ChangedItems
                            })

                Next

            End If

        Next

        ' Dependent detail tables are checked for the parent rows of this batch. The parent rows
        ' and their formatted key list are passed on. For tblFilesMapping, the detail column
        ' GUID_Parent is matched against the parent's own key column.
        Select Case oTable.Table

            Case Tables.clsTables.eTables.tblAufnahme
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblAufnahmeDetails), "GUID_Aufnahme", oRows, "GUID_Aufnahme", ID_Source.ToString)

            Case Tables.clsTables.eTables.tblBeobachter
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblBeobachterLizenzen), "GUID_Beobachter", oRows, "GUID_Beobachter", ID_Source.ToString)

            Case Tables.clsTables.eTables.tblDaten, Tables.clsTables.eTables.tblTrash
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblDatenAnzahl), "GUID_Daten", oRows, "GUID_Daten", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblDetails), "GUID_Daten", oRows, "GUID_Daten", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblFilesMapping), "GUID_Parent", oRows, "GUID_Daten", ID_Source.ToString)

            Case Tables.clsTables.eTables.tblGeometrie
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblGeometrieOrtstypen), "GUID_Ort", oRows, "GUID_Ort", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblGeometrieRegionMapping), "GUID_Ort", oRows, "GUID_Ort", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblGeometrieShapeData), "GUID_Ort", oRows, "GUID_Ort", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblGeometrieTimeLine), "GUID_Ort", oRows, "GUID_Ort", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblGeometrieJournal), "GUID_Ort", oRows, "GUID_Ort", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblGeometrieDetails), "GUID_Ort", oRows, "GUID_Ort", ID_Source.ToString)
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblFilesMapping), "GUID_Parent", oRows, "GUID_Ort", ID_Source.ToString)

            Case Tables.clsTables.eTables.tblFFHLRTBewertung
                CheckUpdateRowsDetails(New Tables.clsTable(Tables.clsTables.eTables.tblFFHLRTBewertungArten), "GUID_Bewertung", oRows, "GUID_Bewertung", ID_Source.ToString)

        End Select

        ' True is returned even when changes were reported; the changes are found only through
        ' _Errors.
        Return True
    End Function


#End Region

End Class
