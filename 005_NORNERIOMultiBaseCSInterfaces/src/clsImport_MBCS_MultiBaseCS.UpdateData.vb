' Copies changed and missing rows from an import source (an online storage, an in-memory dataset
' or a database reached through Cnn) into the local database, one table at a time. UpdateData
' takes the GUIDs reported as changed and skips the table when its import option is off. Otherwise
' it fetches the source rows in batches sized by the query length limit, reads the matching local
' rows, and hands each batch to UpdateDataset and then, with the same GUID lists, to
' DoWorkDependentTableData. InsertMissingRows takes an already loaded source set, keeps only the
' rows the local database lacks, and inserts them in one call chosen by the database system. Both
' work through the class's shared progress display, counters, import properties and error log.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsImport_MBCS_MultiBaseCS
    ''' <summary>
    ''' Source name passed to the error log when InsertMissingRows catches an exception.
    ''' </summary>
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

#Region "Member"

#End Region

#Region "private Funktionen"

    ''' <summary>
    ''' Returns True when nothing changed, when the table's import option is off, or when every
    ''' batch was updated. Returns False on an unknown import type, on a cancel request, or when
    ''' UpdateDataset or DoWorkDependentTableData fails. A batch whose source query yields Nothing
    ''' or no rows is skipped without failing.
    ''' </summary>
    Private Function UpdateData(oTable As clsTables.eTables) As Boolean
        ' Comma list of GUIDs in the source's syntax. It is first filled from the changed GUIDs to
        ' query the source, then refilled from the rows the source actually returned.
        Dim strWhereOnline As New Text.StringBuilder
        ' Comma list of the same returned GUIDs formatted for the local OLEDB connection, used to
        ' read the local rows.
        Dim strWhereStandard As New Text.StringBuilder
        Dim oDatasource As DataSet = Nothing
        Dim oDatasource_Actual As DataSet
        Dim strFields As String
        Dim strOnlineFields As String
        Dim oTable_T As clsTable
        Dim nMaxGUIDs As Integer
        Dim oGUIDsChanged As clsGUIDCollection
        Dim strMessage As String
        Dim i As Integer

        Select Case oTable
            ' set aside: eTables declares no tblPolygone (table of another product): Case clsTables.eTables.tblPolygone
                ' Return True
            Case Else
        End Select

        'Aktuellste geänderte Guids ermitteln
        '------------------------------------
        oGUIDsChanged = GUIDs_Update(oTable)

        ' Nothing changed in the source for this table, so no query is run and the call counts as
        ' success.
        If oGUIDsChanged.Count = 0 Then
            Return True
        End If

        ' Each table is gated by its own import option. When the option is off, every changed GUID
        ' is counted and logged as skipped, and the table is treated as done. Tables not listed
        ' here are always updated.
        Select Case oTable
            Case clsTables.eTables.tblArten
                If Not Properties.ChangedAtlas Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblSammlung
                If Not Properties.ChangedSammlung Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblRegionen
                If Not Properties.ChangedRegionen Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblAufnahme
                If Not Properties.ChangedAufnahmen Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblHerkunft
                If Not Properties.ChangedHerkunft Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblBeobachter
                If Not Properties.ChangedBeobachter Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblDaten
                If Not Properties.ChangedBeobachtungen Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblGeometrie
                If Not Properties.ChangedOrte Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblLiteratur
                If Not Properties.ChangedLiteratur Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            Case clsTables.eTables.tblFFHBewertung
                If Not Properties.ChangedFFHBewertung Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
            ' Uses the same flag as tblFFHBewertung, so one option switches both assessment tables
            ' on or off together.
            Case clsTables.eTables.tblFFHLRTBewertung
                If Not Properties.ChangedFFHBewertung Then
                    Counter_Skipped_Update_Add(oTable, oGUIDsChanged.Count)
                    AddInfo_Skipped_Update(oTable, oGUIDsChanged)

                    Return True
                End If
        End Select

        ' Progress runs over the changed GUIDs, one step per GUID in the loop below, not per
        ' fetched row.
        SetProgressValues(oGUIDsChanged.Count, 0)
        SetProgressText($"{Me(oTable).TableName}: Importiere geänderte Datensätze")

        ' Column list for the source query: the storage's own field list when online, every column
        ' for an in-memory dataset, or this table's fields in the dialect of the source connection
        ' Cnn. Any other import type ends the update with False before anything is read.
        Select Case ImportType
            Case eImportType.Online
                strOnlineFields = Storage.FieldsSQL(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, Me(oTable).TableName, "ID_Storage")
            Case eImportType.Dataset
                strOnlineFields = "*"
            Case eImportType.DataBase
                oTable_T = New clsTable(oTable)
                strOnlineFields = oTable_T.FieldsSQL("", False, False, Application.NetObjects.Access.DBMS(Cnn), Nothing)
            Case Else
                Return False
        End Select

        ' Column list for reading the matching local rows, in the dialect of the local database.
        strFields = Me(oTable).FieldsSQL("", False, False, Application.Database.DBMS, Nothing)

        ' nMaxGUIDs limits the length of the GUID list text, not the number of GUIDs, and tblDaten
        ' gets half the limit. With a limit of 8000 characters, a tblDaten batch is sent once its
        ' list passes 4000 characters.
        Select Case oTable
            Case clsTables.eTables.tblDaten
                ' The Double result of / is rounded on assignment to the Integer; for example,
                ' 8001 / 2 = 4000.5 becomes 4000.
                nMaxGUIDs = Application.Database.MaxQueryLength / 2
            Case Else
                nMaxGUIDs = Application.Database.MaxQueryLength
        End Select

        ' One pass per changed GUID; i also tells when the last GUID has been added and the
        ' remaining list must be sent.
        For i = 0 To oGUIDsChanged.Count - 1
            PerformProgressStep()

            ' A cancel request is checked once per GUID. It resets the state, raises WorkCanceled
            ' and returns False; batches already passed to UpdateDataset are not undone here.
            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                WorkState = clsEnums.eImportState.NoImport

                RaiseEvent WorkCanceled()

                Return False
            End If

            If strWhereOnline.Length > 0 Then
                strWhereOnline.Append(",")
            End If

            ' Each GUID is written in the form its source understands: a SQL Server literal for
            ' the online storage, a DataTable filter expression converting the bare GUID text
            ' (braces removed) to System.Guid for a dataset, or the literal style of connection
            ' Cnn.
            Select Case ImportType
                Case eImportType.Online
                    strWhereOnline.Append(clsGlobalFunctions.FormatGUID(oGUIDsChanged(i), eDBMS.eSQLServer, ",", True))
                Case eImportType.Dataset
                    strWhereOnline.Append($"Convert('{clsGlobalFunctions.FormatGUID_Std(oGUIDsChanged(i)).Replace("{", "").Replace("}", "")}', 'System.Guid')")
                Case eImportType.DataBase
                    strWhereOnline.Append(clsGlobalFunctions.FormatGUID(oGUIDsChanged(i), Cnn, ",", True))
            End Select

            ' A batch is sent once the list is longer than nMaxGUIDs or the last GUID has been
            ' added, so a list can overshoot the limit by one GUID. With a single changed GUID,
            ' the first pass already sends it.
            If strWhereOnline.ToString.Length > nMaxGUIDs Or
                i = oGUIDsChanged.Count - 1 Then

                Select Case oTable
                    Case clsTables.eTables.tblDaten
                        Select Case ImportType
                            Case eImportType.Online
                                ' Online tblDaten is additionally filtered by the storage ID, so
                                ' only rows of the configured storage come back.
                                strMessage = "SELECT " & strOnlineFields & " FROM tblDaten " &
                                             "WHERE ID_Storage='" & Properties.MBCSStorage_ID_Storage & "' " &
                                             "AND GUID_Daten IN (" & strWhereOnline.ToString & ")"
                                oDatasource = Storage.GetDataSet(Properties.MBCSStorage_ID_Storage,
                                                                 Properties.MBCSStorage_StoragePassword,
                                                                 strMessage)
                            Case eImportType.Dataset
                                ' For a dataset source, the GUID list is applied as a filter on
                                ' the in-memory table rather than sent as SQL.
                                oDatasource = Properties.Dataset.GetDataSet("tblDaten",
                                                                            Me(oTable).GUIDFieldName & " IN (" & strWhereOnline.ToString & ")",
                                                                            "",
                                                                            Nothing)
                            Case eImportType.DataBase
                                strMessage = "SELECT " & strOnlineFields & " FROM tblDaten WHERE GUID_Daten IN (" & strWhereOnline.ToString & ")"
                                oDatasource = Application.NetObjects.Access.GetDataSet(Cnn,
                                                                                       strMessage,
                                                                                       Application.Database.CommandTimeOut,
                                                                                       False,
                                                                                       Nothing,
                                                                                       True,
                                                                                       0)
                        End Select
                    Case Else
                        Select Case ImportType
                            Case eImportType.Online
                                strMessage = "SELECT " & strOnlineFields & " FROM " & Me(oTable).TableName & " " &
                                             "WHERE " & Me(oTable).GUIDFieldName & " IN (" & strWhereOnline.ToString & ")"
                                oDatasource = Storage.GetDataSet(Properties.MBCSStorage_ID_Storage,
                                                                 Properties.MBCSStorage_StoragePassword,
                                                                 strMessage)
                            Case eImportType.Dataset
                                oDatasource = Properties.Dataset.GetDataSet(Me(oTable).TableName,
                                                                            Me(oTable).GUIDFieldName & " IN (" & strWhereOnline.ToString & ")",
                                                                            "",
                                                                            Nothing)
                            Case eImportType.DataBase
                                strMessage = "SELECT " & strOnlineFields & " FROM " & Me(oTable).TableName & " " &
                                             "WHERE " & Me(oTable).GUIDFieldName & " IN (" & strWhereOnline.ToString & ")"
                                oDatasource = Application.NetObjects.Access.GetDataSet(Cnn,
                                                                                       strMessage,
                                                                                       Application.Database.CommandTimeOut,
                                                                                       False,
                                                                                       Nothing,
                                                                                       True,
                                                                                       0)
                        End Select
                End Select

                ' Both lists are cleared because strWhereOnline is rebuilt from the returned rows.
                ' If the source returns Nothing, the batch is dropped and the next GUID starts a
                ' new list.
                strWhereStandard.Clear()
                strWhereOnline.Clear()

                If oDatasource Is Nothing Then
                    Continue For
                End If

                ' Only GUIDs the source really returned go into the lists, so GUIDs without a
                ' source row are neither read locally nor passed on to dependent tables.
                For Each oRow As DataRow In oDatasource.Tables(0).Rows
                    If strWhereOnline.Length > 0 Then
                        strWhereOnline.Append(",")
                    End If

                    Select Case ImportType
                        Case eImportType.Online
                            strWhereOnline.Append(clsGlobalFunctions.FormatGUID(NZ(oRow(Me(oTable).GUIDFieldName), "").ToString, eDBMS.eSQLServer, ",", True))
                        Case eImportType.Dataset
                            strWhereOnline.Append($"Convert('{clsGlobalFunctions.FormatGUID_Std(NZ(oRow(Me(oTable).GUIDFieldName), "").ToString).Replace("{", "").Replace("}", "")}', 'System.Guid')")
                        Case eImportType.DataBase
                            strWhereOnline.Append(clsGlobalFunctions.FormatGUID(NZ(oRow(Me(oTable).GUIDFieldName), "").ToString, Cnn, ",", True))
                    End Select

                    If strWhereStandard.Length > 0 Then
                        strWhereStandard.Append(",")
                    End If
                    ' The same GUID formatted for the local database, taken from the row before
                    ' ReplaceImportGUIDs runs on it.
                    strWhereStandard.Append(clsGlobalFunctions.FormatGUID(NZ(oRow(Me(oTable).GUIDFieldName), "").ToString, Application.Database.OLEDBConnection, ",", True))

                    'Falls GUIDs ersetzt werden sollen, diese nun bereits hier ersetzen.
                    Functions.ReplaceImportGUIDs(oTable, oRow, _GUIDs_Replace, Properties.NoChangedGUIDHerkunft)
                Next

                ' The source returned no rows for this batch, so there is nothing to compare or
                ' update.
                If strWhereStandard.Length = 0 Then
                    Continue For
                End If

                ' Reads the local rows with these GUIDs inside
                ' Application.Database.OLEDBTransaction, using the local field list from
                ' strFields.
                oDatasource_Actual = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                              "SELECT " & strFields & " " &
                                                                              "FROM " & Me(oTable).TableName & " " &
                                                                              "WHERE " & Me(oTable).GUIDFieldName & " IN (" & strWhereStandard.ToString & ")",
                                                                              Application.Database.CommandTimeOut,
                                                                              False,
                                                                              Application.Database.OLEDBTransaction,
                                                                              True,
                                                                              0)

                ' UpdateDataset receives the source rows, already passed through
                ' ReplaceImportGUIDs, together with the local rows. A False result stops the whole
                ' table, and no further batches are processed.
                If UpdateDataset(oTable,
                                 oDatasource,
                                 oDatasource_Actual, False, True) = False Then

                    Return False
                End If

                ' Dependent tables receive the same two GUID lists, in source and local syntax, so
                ' they are read for exactly this batch's returned rows.
                If DoWorkDependentTableData(oTable,
                                            strWhereOnline,
                                            strWhereStandard,
                                            True) = False Then

                    Return False
                End If

                ' The lists are emptied so the next GUID starts a fresh batch.
                strWhereOnline.Clear()
                strWhereStandard.Clear()
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Inserts those rows of the first table of oDataset_Source that the local database does not
    ''' yet hold, for the five tables handled below; any other table yields True with nothing
    ''' inserted. Returns False only when the insert call fails. Any exception is logged and
    ''' rethrown with a German message naming the table.
    ''' </summary>
    Private Function InsertMissingRows(oTable As clsTables.eTables,
                                       oDataset_Source As DataSet) As Boolean

        Dim strWhere As New Text.StringBuilder
        ' Collects the missing rows. It is created on the first missing row with the source
        ' table's column names, types and expressions, and stays Nothing when nothing is missing.
        Dim oDatatable_DE As DataTable = Nothing
        Dim oDataset_DE As DataSet
        Dim strMessage As String
        Dim strGuid As String
        Dim oRowsDE As DataRow()
        Dim oRowNew As DataRow
        ' Last ID_Mapping handed out; used only for tblLiteraturMapping.
        Dim nMapping As Integer = 0

        Try
            Select Case oTable
                ' The four GUID-keyed tables share one pattern: a single IN query finds which
                ' source GUIDs already exist locally, then each source row is looked up in that
                ' result.
                Case clsTables.eTables.tblKorrekturElemente
                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        If strWhere.Length > 0 Then
                            strWhere.Append(",")
                        End If

                        strWhere.Append(clsGlobalFunctions.FormatGUID(NZ(oRow("GUID_KorrekturElement"), "").ToString,
                                                                      Application.Database.OLEDBConnection, ",", True))
                    Next

                    ' Without source rows there is nothing to check, so the method returns before
                    ' building a query with an empty IN list.
                    If strWhere.ToString.Trim = "" Then
                        Return True
                    End If

                    strMessage = "SELECT GUID_KorrekturElement AS GUID_KorrekturElement " &
                                 "FROM tblKorrekturElemente " &
                                 "WHERE GUID_KorrekturElement IN (" & strWhere.ToString & ")"
                    oDataset_DE = Application.Database.GetDataset(strMessage)

                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        strGuid = clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_KorrekturElement").ToString, ""))
                        ' The GUID is normalized with FormatGUID_Std and then written in the
                        ' DataTable filter form for the local DBMS, so source and local notation
                        ' can be compared in Select.
                        oRowsDE = oDataset_DE.Tables(0).Select($"GUID_KorrekturElement='{clsGlobalFunctions.FormatGUID_DataTable(strGuid, Application.Database.DBMS)}'")

                        ' Only rows with no local match are copied; rows already present locally
                        ' are not touched here.
                        If oRowsDE.Length = 0 Then
                            If oDatatable_DE Is Nothing Then
                                oDatatable_DE = New DataTable

                                For Each oCol As DataColumn In oRow.Table.Columns
                                    oDatatable_DE.Columns.Add(New DataColumn(oCol.ColumnName, oCol.DataType, oCol.Expression))
                                Next
                            End If

                            ' Rows.Add with ItemArray copies the values by column position, which
                            ' lines up because the columns were cloned from this same source
                            ' table.
                            oDatatable_DE.Rows.Add(oRow.ItemArray)
                        End If
                    Next
                ' Same pattern as tblKorrekturElemente, keyed on GUID_Details.
                Case clsTables.eTables.tblDetails
                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        If strWhere.Length > 0 Then
                            strWhere.Append(",")
                        End If

                        strWhere.Append(clsGlobalFunctions.FormatGUID(NZ(oRow("GUID_Details"), "").ToString,
                                                                      Application.Database.OLEDBConnection, ",", True))
                    Next

                    If strWhere.ToString.Trim = "" Then
                        Return True
                    End If

                    strMessage = "SELECT GUID_Details AS GUID_Details " &
                                 "FROM tblDetails " &
                                 "WHERE GUID_Details IN (" & strWhere.ToString & ")"
                    oDataset_DE = Application.Database.GetDataset(strMessage)

                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        strGuid = clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Details").ToString, ""))
                        oRowsDE = oDataset_DE.Tables(0).Select($"GUID_Details='{clsGlobalFunctions.FormatGUID_DataTable(strGuid, Application.Database.DBMS)}'")

                        If oRowsDE.Length = 0 Then
                            If oDatatable_DE Is Nothing Then
                                oDatatable_DE = New DataTable

                                For Each oCol As DataColumn In oRow.Table.Columns
                                    oDatatable_DE.Columns.Add(New DataColumn(oCol.ColumnName, oCol.DataType, oCol.Expression))
                                Next
                            End If

                            oDatatable_DE.Rows.Add(oRow.ItemArray)
                        End If
                    Next
                ' Same pattern as tblKorrekturElemente, keyed on GUID_DatenAnzahl.
                Case clsTables.eTables.tblDatenAnzahl
                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        If strWhere.Length > 0 Then
                            strWhere.Append(",")
                        End If

                        strWhere.Append(clsGlobalFunctions.FormatGUID(NZ(oRow("GUID_DatenAnzahl"), "").ToString,
                                                                      Application.Database.OLEDBConnection, ",", True))
                    Next

                    If strWhere.ToString.Trim = "" Then
                        Return True
                    End If

                    strMessage = "SELECT GUID_DatenAnzahl AS GUID_DatenAnzahl " &
                                 "FROM tblDatenAnzahl " &
                                 "WHERE GUID_DatenAnzahl IN (" & strWhere.ToString & ")"
                    oDataset_DE = Application.Database.GetDataset(strMessage)

                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        strGuid = clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_DatenAnzahl").ToString, ""))
                        oRowsDE = oDataset_DE.Tables(0).Select($"GUID_DatenAnzahl='{clsGlobalFunctions.FormatGUID_DataTable(strGuid, Application.Database.DBMS)}'")

                        If oRowsDE.Length = 0 Then
                            If oDatatable_DE Is Nothing Then
                                oDatatable_DE = New DataTable

                                For Each oCol As DataColumn In oRow.Table.Columns
                                    oDatatable_DE.Columns.Add(New DataColumn(oCol.ColumnName, oCol.DataType, oCol.Expression))
                                Next
                            End If

                            oDatatable_DE.Rows.Add(oRow.ItemArray)
                        End If
                    Next
                ' Same pattern as tblKorrekturElemente, keyed on GUID_Detail.
                Case clsTables.eTables.tblGeometrieDetails
                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        If strWhere.Length > 0 Then
                            strWhere.Append(",")
                        End If

                        strWhere.Append(clsGlobalFunctions.FormatGUID(NZ(oRow("GUID_Detail"), "").ToString,
                                                                      Application.Database.OLEDBConnection, ",", True))
                    Next

                    If strWhere.ToString.Trim = "" Then
                        Return True
                    End If

                    strMessage = "SELECT GUID_Detail AS GUID_Detail " &
                                 "FROM tblGeometrieDetails " &
                                 "WHERE GUID_Detail IN (" & strWhere.ToString & ")"
                    oDataset_DE = Application.Database.GetDataset(strMessage)

                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        strGuid = clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Detail").ToString, ""))
                        oRowsDE = oDataset_DE.Tables(0).Select($"GUID_Detail='{clsGlobalFunctions.FormatGUID_DataTable(strGuid, Application.Database.DBMS)}'")

                        If oRowsDE.Length = 0 Then
                            If oDatatable_DE Is Nothing Then
                                oDatatable_DE = New DataTable

                                For Each oCol As DataColumn In oRow.Table.Columns
                                    oDatatable_DE.Columns.Add(New DataColumn(oCol.ColumnName, oCol.DataType, oCol.Expression))
                                Next
                            End If

                            oDatatable_DE.Rows.Add(oRow.ItemArray)
                        End If
                    Next
                ' tblLiteraturMapping has no GUID key. A row counts as present when a local row
                ' links the same literature GUID to the same observation GUID, or to the same
                ' ID_Art when the row has no observation GUID. New rows get ID_Mapping numbers
                ' following the current local maximum.
                Case clsTables.eTables.tblLiteraturMapping
                    ' DMax runs in the local transaction. An empty table gives Null, which NZ
                    ' turns into 0, so the first inserted row gets 1. With a maximum of 41, two
                    ' missing rows get 42 and 43.
                    nMapping = NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection,
                                                                     "ID_Mapping",
                                                                     "tblLiteraturMapping",
                                                                     "",
                                                                     Application.Database.CommandTimeOut,
                                                                     Application.Database.OLEDBTransaction,
                                                                     False), 0)

                    For Each oRow As DataRow In oDataset_Source.Tables(0).Rows
                        ' Without an observation GUID, the mapping is matched by literature and
                        ' species ID instead.
                        If GUID_Empty(NZ(oRow("GUID_Daten"), "")) Then
                            strMessage = "GUID_Literatur=" & clsGlobalFunctions.FormatGUID(NZ(oRow("GUID_Literatur"), "").ToString,
                                                                                           Application.Database.OLEDBConnection, ",", True) &
                                         " AND ID_Art=" & NZ(oRow("ID_Art"), 0)
                        Else
                            strMessage = "GUID_Literatur=" & clsGlobalFunctions.FormatGUID(NZ(oRow("GUID_Literatur"), "").ToString,
                                                                                           Application.Database.OLEDBConnection, ",", True) &
                                         " AND GUID_Daten=" & clsGlobalFunctions.FormatGUID(NZ(oRow("GUID_Daten"), "").ToString,
                                                                                            Application.Database.OLEDBConnection, ",", True)
                        End If

                        ' One DCount per source row; a count of 0 means no matching mapping exists
                        ' yet.
                        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection,
                                                                "*",
                                                                "tblLiteraturMapping",
                                                                strMessage,
                                                                Application.Database.CommandTimeOut,
                                                                Application.Database.OLEDBTransaction,
                                                                False) = 0 Then
                            If oDatatable_DE Is Nothing Then
                                oDatatable_DE = New DataTable

                                For Each oCol As DataColumn In oRow.Table.Columns
                                    oDatatable_DE.Columns.Add(New DataColumn(oCol.ColumnName, oCol.DataType, oCol.Expression))
                                Next
                            End If

                            ' The number is increased before it is assigned, so new IDs follow on
                            ' from the maximum. Setting it after copying the ItemArray replaces
                            ' the ID_Mapping value that came from the source row.
                            nMapping += 1
                            oRowNew = oDatatable_DE.NewRow()
                            oRowNew.ItemArray = oRow.ItemArray
                            oRowNew("ID_Mapping") = nMapping

                            oDatatable_DE.Rows.Add(oRowNew)
                        End If
                    Next
            End Select

            ' oDatatable_DE is still Nothing when no row was missing or the table is not handled;
            ' then no insert is attempted and no counter changes.
            If Not oDatatable_DE Is Nothing Then
                'bisher immer als Batch
                Select Case Application.Database.DBMS
                    ' Oracle and SQL Server use the bulk insert when ImportAsBulk is set.
                    ' Otherwise they, like PostgreSQL, call InsertDataset_Insert with its third
                    ' argument True, while every other DBMS passes False.
                    Case eDBMS.eOracle, eDBMS.eSQLServer
                        If Properties.ImportAsBulk Then
                            If InsertDataset_Insert_Bulk(oTable, oDatatable_DE, False, False) = False Then
                                Return False
                            End If
                        Else
                            If InsertDataset_Insert(oTable, oDatatable_DE, True, False, False) = False Then
                                Return False
                            End If
                        End If
                    Case eDBMS.ePostGreSQL
                        If InsertDataset_Insert(oTable, oDatatable_DE, True, False, False) = False Then
                            Return False
                        End If
                    Case Else
                        If InsertDataset_Insert(oTable, oDatatable_DE, False, False, False) = False Then
                            Return False
                        End If
                End Select

                ' Counts the rows handed to the insert, only after it reported success.
                Counter_Inserted_Add(oTable, oDatatable_DE.Rows.Count)

            End If

            Return True
        Catch ex As Exception
            ' The null-conditional call skips logging when Application is Nothing; the exception
            ' is rethrown below either way.
            Application?.AddErrorLog(ex.Message,
                                     cRegistryName,
                                     NameOf(clsImport_MBCS_MultiBaseCS),
                                     NameOf(InsertMissingRows),
                                     0,
                                     0,
                                     "",
                                     False)

            ' German display name of the table for the user message; a table not listed here
            ' leaves it empty.
            Dim strTableName As String = ""
            Select Case oTable
                Case clsTables.eTables.tblDetails
                    strTableName = "Beobachtungsdetails"
                Case clsTables.eTables.tblDatenAnzahl
                    strTableName = "Anzahlwerten für Beobachtungen"
                Case clsTables.eTables.tblGeometrieDetails
                    strTableName = "Ortsdetails"
                Case clsTables.eTables.tblKorrekturElemente
                    strTableName = "Korrekturliste"
                Case clsTables.eTables.tblLiteraturMapping
                    strTableName = "Literatur-Mapping"
            End Select

            ' The caught exception is kept as the inner exception, so its details stay available
            ' to the caller.
            Throw New Exception($"Das Einfügen von {strTableName} in die Datenbank war nicht erfolgreich.", ex)
        End Try
    End Function

#End Region

End Class
