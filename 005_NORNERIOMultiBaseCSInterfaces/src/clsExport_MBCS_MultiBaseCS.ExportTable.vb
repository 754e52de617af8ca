' Exports one table per call. The keys come from collections filled before the call and are cut
' into comma-separated batches. Each batch goes to ExportTableEx, together with the dependent
' tables keyed the same way; when the used-only option of a master data table is off, that table
' is copied whole instead. The two FFH assessment tables are first read into a DataSet and handed
' to CopyDataset, and the tblFFHBewertung branch can add observation GUIDs to GUIDs_Daten. The
' branches share class state: _WorkState is polled for a cancel request, _HasWorkError is checked
' after the export calls, _Progress gets one step per key, and the observation branch adds the
' GUIDs of exported rows to _GUID_Export.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries
Imports System.Text
Imports NORNERIO.Standard.Components.Forms
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Partial Friend Class clsExport_MBCS_MultiBaseCS


#Region "Private Functions"

#Region "Export Tables"
    ''' <summary>
    ''' Exports one table and the tables that hang off it, in batches of keys taken from the
    ''' collections filled before this call. Returns True when the table is done or has nothing to
    ''' export. Returns False after a cancel or a work error. In both False cases StopExport(True)
    ''' has run, the state is back to NoWork, and WorkCanceled or WorkError has been raised. Any
    ''' exception is rethrown wrapped with the table name.
    ''' </summary>
    Private Function ExportTable(ByRef Table As clsTables.eTables) As Boolean

        ' strIDs is the batch buffer of the key loops. In the FFH branches it holds a WHERE filter
        ' first and later whole query text, so what it contains depends on the branch and on how
        ' far that branch has run.
        Dim strIDs As New StringBuilder
        Dim strIDs_Other As New StringBuilder
        Dim strIDs_Arten As New StringBuilder

        ' Declared before Try so the Finally block can reach it. Depending on the branch it holds
        ' the trash ID read, the GUID lookup of each observation batch or the FFH reads, one after
        ' another.
        Dim objDS As DataSet = Nothing
        ' Holds one batch of FFH assessments read for the selected places. Its rows are copied
        ' into objDS, and then it is disposed and set back to Nothing.
        Dim objDS_Other As DataSet = Nothing

        ' Holds FFH query text. The file table branches reuse it as the loop variable over their
        ' prepared Querys lists.
        Dim strQuery As String
        Dim strQuery_Append As String

        ' Each branch sets it to the GUID collection the chosen table is keyed by. The tblRinge
        ' case builds a new one from the observer list, and the tblTrash case sets it to Nothing.
        Dim GUIDs_Export As clsGUIDCollection = Nothing
        ' Integer keys of observation or trash rows. Only the tblDaten and tblTrash case sets it,
        ' and it may stay Nothing, which the counting code below allows for.
        Dim IDs_Export As List(Of Integer) = Nothing

        ' Only the SQL Server trash path fills it, as the step before the IDs are narrowed to
        ' Integer.
        Dim LIDs_Export As List(Of Long) = Nothing

        ' Progress text for the chosen table. Branches with a fixed label write their text
        ' straight into InfoText instead.
        Dim strWorkText As String = ""
        Dim tblTable As clsTable
        ' Used as the progress maximum, and in the species loops also as the number of IDs in the
        ' current batch. Each branch that reads it sets it first.
        Dim intCount As Integer = 0
        ' True when the chosen master data table is exported in key batches, False when it is
        ' copied whole. The tblArten and tblRinge cases force it to True, the tblRingserien case
        ' to False.
        Dim blnOnlyExportUsedEntries As Boolean = False
        Dim strID_Data As String = ""
        Dim strID_Trash As String = ""

        ' Reused with a different meaning in most branches: GUIDs of the current observation
        ' batch, selected or found place GUIDs, assessment GUIDs, or the observer GUIDs for
        ' tblRinge. Where a branch assigns it a list held by _App, the variable then refers to
        ' that list rather than to the New list made here.
        Dim lstGUID_Data As New List(Of String)

        ' A cancel or a work error leaves through Return False with the state reset. An exception
        ' from any query or export call leaves through the Catch, with the table name added.
        Try
            ' Each Case sizes the progress bar and walks its own keys, and most end with the same
            ' work error check. A table with no Case of its own goes to the whole-table copy in
            ' Case Else.
            Select Case Table
                ' Observations and trash share the batching loops below. Only the key source and
                ' the tables exported per batch differ.
                Case clsTables.eTables.tblDaten, clsTables.eTables.tblTrash
                    ' ####################################
                    ' Join with tblDaten
                    ' Check, if Table=tblTrash
                    ' ####################################
                    Select Case Table
                        ' For observations both key lists come from collections filled before this
                        ' call. Either may be Nothing, which the counting below allows for.
                        Case clsTables.eTables.tblDaten
                            GUIDs_Export = GUIDs_Daten
                            IDs_Export = IDs_Daten
                            strWorkText = "Exportiere Daten (tblDaten)... Bitte warten..."
                        Case clsTables.eTables.tblTrash
                            ' GUIDs_Export stays Nothing, so tblTrash is always exported through
                            ' the ID loop below.
                            GUIDs_Export = Nothing
                            ' Every trash row's ID is read with no filter, so the whole trash
                            ' table goes through the ID batching below.
                            objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                          "SELECT ID_Daten AS ID_Daten FROM tblTrash",
                                                                          _App.Database.CommandTimeOut, False,
                                                                          _App.Database.OLEDBTransaction, True)
                            ' The ID column is read as Long on SQL Server and as Integer on the
                            ' other engines, so the read is split per DBMS.
                            Select Case _App.Database.DBMS
                                Case Enums.eDBMS.eSQLServer
                                    LIDs_Export = New List(Of Long)
                                    ' Here the column is read as Long and then narrowed.
                                    ' Convert.ToInt32 throws OverflowException for an ID above
                                    ' Int32.MaxValue, and the Catch below then wraps it with the
                                    ' table name.
                                    LIDs_Export = (From r In objDS.Tables(0) Select r.Field(Of Long)("ID_Daten")).ToList
                                    IDs_Export = LIDs_Export.ConvertAll(Of Integer)(AddressOf Convert.ToInt32)
                                Case Else
                                    ' Field(Of Integer) needs an Int32 column; a 64-bit column
                                    ' would throw InvalidCastException here.
                                    IDs_Export = (From r In objDS.Tables(0) Select r.Field(Of Integer)("ID_Daten")).ToList
                            End Select
                            ' Disposed here because objDS is reused for the GUID lookups of each
                            ' batch.
                            clsGlobalFunctions.DisposeDataset(objDS)

                            strWorkText = "Exportiere Daten (tblTrash)... Bitte warten..."
                    End Select

                    intCount = 0
                    ' The progress maximum counts one step per key in both lists.
                    If Not GUIDs_Export Is Nothing Then intCount += GUIDs_Export.Count
                    If Not IDs_Export Is Nothing Then intCount += IDs_Export.Count

                    ' _Progress is optional. Every progress call in this function is guarded by a
                    ' Nothing check, so the export also runs without a progress display.
                    If _Progress IsNot Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            ' Example: 2500 IDs and no GUID collection give MaxValue 2500, and the
                            ' ID loop then makes 2500 PerformStep calls, one per ID.
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = strWorkText
                            .Refresh()
                        End With
                    End If

                    ' Cleared because both key loops below test the buffer for emptiness and
                    ' extend it from the start.
                    strIDs.Clear()
                    intCount = 0
                    ' Export with IDs-Field
                    If Not IDs_Export Is Nothing Then intCount += IDs_Export.Count
                    ' Only one key list is walked. When IDs_Export holds any IDs, only they are
                    ' exported. The GUID loop below runs only when the ID list is Nothing or
                    ' empty, yet both counts went into the progress maximum above.
                    If intCount > 0 Then
                        ' Counts the keys in the current batch. It is reset each time a batch is
                        ' sent, which caps a batch at 1000 IDs.
                        Dim intStep As Integer = 0
                        For a As Integer = 0 To IDs_Export.Count - 1
                            intStep += 1

                            ' A cancel is noticed only here, before the next key is added, so a
                            ' batch already handed to ExportTableEx runs to its end first. The
                            ' state is set back to NoWork before the event is raised, so handlers
                            ' already see the export as idle.
                            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                                StopExport(True)
                                _WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkCanceled()
                                Return False
                            End If

                            ' The comma goes before every key except the first of a batch, so the
                            ' list never starts or ends with one.
                            If strIDs.Length > 0 Then strIDs.Append(",")
                            ' IDs are appended as plain numbers without quotes. This is the form
                            ' the IN list of the GUID lookup below takes them in.
                            strIDs.Append(IDs_Export.Item(a))

                            ' Export-GUIDs and Tables
                            ' strIDs Längenfehler bei SQLite vermeiden
                            If strIDs.ToString.Length > _App.Database.MaxQueryLength OrElse a = IDs_Export.Count - 1 OrElse intStep >= 1000 Then
                                ' Reset here and not at the loop head, so the key count runs
                                ' across loop passes until a batch is sent.
                                intStep = 0
                                ' strID_Data keeps the batch after strIDs is cleared below. The
                                ' GUID lookup of this batch reads from it.
                                strID_Data = strIDs.ToString
                                Select Case Table
                                    Case clsTables.eTables.tblDaten
                                        ' Export tblDaten
                                        ExportTableEx(clsTables.eTables.tblDaten, "", strID_Data, False)
                                        ' Exit For leaves the batch unfinished. The error is
                                        ' handled once, after the loop.
                                        If _HasWorkError Then
                                            Exit For
                                        End If


                                        If strID_Data.Trim <> "" Then

                                            ' Export tblDaten_DS
                                            ExportTableEx(clsTables.eTables.tblDetails, "", strID_Data, False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblLock
                                            ExportTableEx(clsTables.eTables.tblNestVerweise, "", strID_Data, False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblMarkerOccured
                                            ExportTableEx(clsTables.eTables.tblRingnummerHistory, "", strID_Data, False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If


                                            ' Export tblCommentOccured
                                            ExportTableEx(clsTables.eTables.tblKorrekturInformationen, "", strID_Data, False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblAttribute
                                            ExportTableEx(clsTables.eTables.tblDatenAnzahl, "", strID_Data, False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblDatenZusatz
                                            ExportTableEx(clsTables.eTables.tblDatenZusatz, "", strID_Data, False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblAttributeFields
                                            ExportTableEx(clsTables.eTables.tblMonitoringDaten, "", strID_Data, False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblRinge
                                            ExportTableEx(clsTables.eTables.tblRinge, "", strID_Data, False, 1)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export MasterData tblKorrekturelemente
                                            If Properties.ExportKorrekturElemente Then
                                                ExportTableEx(clsTables.eTables.tblKorrekturElemente, "", strID_Data, False, 1)
                                                If _HasWorkError Then
                                                    Exit For
                                                End If
                                            End If

                                            ' Export tblLiteraturMapping
                                            If Properties.MasterData_OnlyUsed_Literatur Then
                                                ExportTableEx(clsTables.eTables.tblLiteraturMapping, "", strID_Data, False, 1)
                                                If _HasWorkError Then
                                                    Exit For
                                                End If
                                            End If

                                            ' Export LockStatus for tblDaten
                                            If Properties.LockStatus_Beobachtungen Then
                                                ExportTableEx(clsTables.eTables.tblLockStatus, "", strID_Data, False, 1)
                                                If _HasWorkError Then
                                                    Exit For
                                                End If
                                            End If

                                        End If
                                    ' Trash rows have no dependants, so each batch is a single
                                    ' export call.
                                    Case clsTables.eTables.tblTrash

                                        ExportTableEx(clsTables.eTables.tblTrash, "", strID_Data, False)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                End Select

                                ' Cleared now so the next batch starts empty; the lookup below
                                ' uses strID_Data.
                                strIDs.Clear()

                                If strID_Data.Trim <> "" Then
                                    ' Each ID batch is turned into GUIDs so the exported
                                    ' observations are also recorded in _GUID_Export. Each DBMS
                                    ' gets its own text form of the GUID column: CStr on Access,
                                    ' CAST to varchar(36) on MySQL and PostgreSQL, and the raw
                                    ' column on MSSQL and the rest.
                                    Select Case Application.Database.DBMS
                                        Case Enums.eDBMS.eAccess
                                            Select Case Table
                                                Case clsTables.eTables.tblDaten
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT CStr(GUID_Daten) AS GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                                Case clsTables.eTables.tblTrash
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT CStr(GUID_Daten) AS GUID_Daten FROM tblTrash WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                            End Select

                                        Case Enums.eDBMS.eSQLServer
                                            Select Case Table
                                                Case clsTables.eTables.tblDaten
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                                Case clsTables.eTables.tblTrash
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT GUID_Daten AS GUID_Daten FROM tblTrash WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                            End Select

                                        Case Enums.eDBMS.eMySQL
                                            Select Case Table
                                                Case clsTables.eTables.tblDaten
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT CAST(GUID_Daten AS varchar(36)) AS GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                                Case clsTables.eTables.tblTrash
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT CAST(GUID_Daten AS varchar(36)) AS GUID_Daten FROM tblTrash WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                            End Select

                                        Case Enums.eDBMS.ePostGreSQL
                                            Select Case Table
                                                Case clsTables.eTables.tblDaten
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT CAST(GUID_Daten AS varchar(36)) AS GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                                Case clsTables.eTables.tblTrash
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT CAST(GUID_Daten AS varchar(36)) AS GUID_Daten FROM tblTrash WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                            End Select

                                        Case Else
                                            Select Case Table
                                                Case clsTables.eTables.tblDaten
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                                Case clsTables.eTables.tblTrash
                                                    objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                           "SELECT GUID_Daten AS GUID_Daten FROM tblTrash WHERE ID_Daten IN (" & strID_Data & ")",
                                                                                           _App.Database.CommandTimeOut, False,
                                                                                           _App.Database.OLEDBTransaction, True)
                                            End Select
                                    End Select


                                    ' The Else branch needs a text column; a Guid value arriving
                                    ' there makes Field(Of String) throw InvalidCastException.
                                    ' SQLite is read as Guid and turned into text with ToString;
                                    ' the casts above make Access, MySQL and PostgreSQL return
                                    ' text.
                                    Select Case Application.Database.DBMS
                                        Case Enums.eDBMS.eSQLite

                                            ' Guid.ToString gives the 36-character hyphenated
                                            ' form, the same length as the varchar(36) casts of
                                            ' the other engines.
                                            lstGUID_Data = (From r In objDS.Tables(0) Select s = r.Field(Of Guid)("GUID_Daten").ToString).ToList
                                        Case Else

                                            lstGUID_Data = (From r In objDS.Tables(0) Select r.Field(Of String)("GUID_Daten")).ToList
                                    End Select

                                    ' A batch whose IDs are no longer in the table adds nothing.
                                    If lstGUID_Data.Count > 0 Then
                                        _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, lstGUID_Data, _GUID_Export)
                                        ' Cleared after the hand-off so the next batch does not
                                        ' pass these GUIDs again.
                                        lstGUID_Data.Clear()
                                    End If
                                End If

                            End If

                            ' Progress moves one step per key, not per batch.
                            If Not _Progress Is Nothing Then _Progress.PerformStep()
                        Next
                    Else

                        ' Export with GUIDs-Field
                        If Not GUIDs_Export Is Nothing Then
                            ' The same 1000-key cap as in the ID loop, counted separately for the
                            ' GUID loop.
                            Dim intStep As Integer = 0
                            For i As Integer = 0 To GUIDs_Export.Count - 1
                                intStep += 1

                                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                                    StopExport(True)
                                    _WorkState = clsEnums.eExportState.NoWork
                                    RaiseEvent WorkCanceled()
                                    Return False
                                End If

                                If strIDs.Length > 0 Then strIDs.Append(",")
                                ' FormatGUID prepares each key as SQL text for the current
                                ' connection. The raw GUID goes into lstGUID_Data at the same
                                ' time, so both lists always cover the same batch.
                                strIDs.Append(clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))

                                lstGUID_Data.Add(GUIDs_Export.Item(i))

                                ' Export-GUIDs and Tables
                                ' strIDs Längenfehler bei SQLite vermeiden
                                If strIDs.ToString.Length > _App.Database.MaxQueryLength OrElse i = GUIDs_Export.Count - 1 OrElse intStep >= 1000 Then
                                    intStep = 0
                                    ' Snapshot taken before strIDs is cleared, as in the ID loop.
                                    strID_Data = strIDs.ToString
                                    Select Case Table
                                        ' In this path the GUID batch goes in the second argument
                                        ' and the ID argument stays empty, the reverse of the ID
                                        ' path.
                                        Case clsTables.eTables.tblDaten

                                            ' Export tblDaten
                                            ExportTableEx(clsTables.eTables.tblDaten, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblDaten_DS
                                            ExportTableEx(clsTables.eTables.tblDetails, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblLock
                                            ExportTableEx(clsTables.eTables.tblNestVerweise, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblMarkerOccured
                                            ExportTableEx(clsTables.eTables.tblRingnummerHistory, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblCommentOccured
                                            ExportTableEx(clsTables.eTables.tblKorrekturInformationen, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblAttribute
                                            ExportTableEx(clsTables.eTables.tblDatenAnzahl, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export tblDatenZusatz
                                            ExportTableEx(clsTables.eTables.tblDatenZusatz, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' tblMonitoringDaten is exported for the same GUID
                                            ' batch, right after tblDatenZusatz, in the same order
                                            ' as in the ID path.
                                            ExportTableEx(clsTables.eTables.tblMonitoringDaten, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                            ' Export MasterData tblKorrekturelemente
                                            If Properties.ExportKorrekturElemente Then
                                                ExportTableEx(clsTables.eTables.tblKorrekturElemente, strID_Data, "", False, 1)
                                                If _HasWorkError Then
                                                    Exit For
                                                End If
                                            End If

                                            ' Export tblLiteraturMapping
                                            If Properties.MasterData_OnlyUsed_Literatur Then
                                                ExportTableEx(clsTables.eTables.tblLiteraturMapping, strID_Data, "", False, 1)
                                                If _HasWorkError Then
                                                    Exit For
                                                End If
                                            End If

                                            ' Export LockStatus for tblDaten
                                            If Properties.LockStatus_Beobachtungen Then
                                                ExportTableEx(clsTables.eTables.tblLockStatus, strID_Data, "", False, 1)
                                                If _HasWorkError Then
                                                    Exit For
                                                End If
                                            End If

                                        Case clsTables.eTables.tblTrash

                                            ' Export tblTrash
                                            ExportTableEx(clsTables.eTables.tblTrash, strID_Data, "", False)
                                            If _HasWorkError Then
                                                Exit For
                                            End If

                                    End Select

                                    ' Cleared before the hand-off below, which reads lstGUID_Data,
                                    ' not strIDs.
                                    strIDs.Clear()


                                    ' mit GUIDs
                                    If lstGUID_Data.Count > 0 Then
                                        ' The raw GUIDs collected beside the formatted batch go
                                        ' straight to _GUID_Export. This path therefore needs no
                                        ' lookup query, while the ID path reads the GUIDs per
                                        ' batch.
                                        _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, lstGUID_Data, _GUID_Export)
                                        ' Cleared so lstGUID_Data matches the empty strIDs again
                                        ' for the next batch.
                                        lstGUID_Data.Clear()
                                    End If

                                End If

                                ' One step per GUID, as in the ID loop, whether or not a batch was
                                ' sent on this pass.
                                If Not _Progress Is Nothing Then _Progress.PerformStep()
                            Next
                        End If
                    End If

                    ' Every Exit For above lands here, so WorkError is raised once for the whole
                    ' table.
                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If


                ' tblAufnahme is keyed by GUIDs_Aufnahme, and tblAufnahmeDetails is its only
                ' dependant.
                Case clsTables.eTables.tblAufnahme
                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            ' One progress step per GUID. Example: 420 GUIDs give MaxValue 420.
                            .MaxValue = GUIDs_Aufnahme.Count
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblAufnahme)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    strIDs.Clear()
                    ' Batches are cut by query length only, with no cap on the key count.
                    ' tblAufnahmeDetails follows tblAufnahme for the same keys.
                    For i As Integer = 0 To GUIDs_Aufnahme.Count - 1

                        If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork
                            RaiseEvent WorkCanceled()
                            Return False
                        End If

                        ' An empty buffer marks the first key of a batch, so that key is added
                        ' without a comma.
                        If strIDs.ToString = "" Then
                            strIDs.Append(clsGlobalFunctions.FormatGUID(GUIDs_Aufnahme.Item(i), _App.Database.OLEDBConnection, , True))
                        Else
                            strIDs.Append("," & clsGlobalFunctions.FormatGUID(GUIDs_Aufnahme.Item(i), _App.Database.OLEDBConnection, , True))
                        End If

                        ' Export-GUIDs and Tables
                        If strIDs.ToString.Length > _App.Database.MaxQueryLength _
                                OrElse i = GUIDs_Aufnahme.Count - 1 _
                                Then

                            ' Export tblAufnahme
                            ExportTableEx(clsTables.eTables.tblAufnahme, strIDs.ToString())
                            If _HasWorkError Then
                                Exit For
                            End If

                            ' Export tblAufnahmeDetails
                            ExportTableEx(clsTables.eTables.tblAufnahmeDetails, strIDs.ToString())
                            If _HasWorkError Then
                                Exit For
                            End If

                            ' Cleared only after both tables are exported, so tblAufnahmeDetails
                            ' gets the same key list as tblAufnahme.
                            strIDs.Clear()

                        End If

                        ' Progress moves per GUID, so a batch of many keys counts its steps as the
                        ' keys are added, before its own export runs.
                        If Not _Progress Is Nothing Then _Progress.PerformStep()
                    Next

                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If


                ' The same options build two filters. strIDs filters tblFFHBewertung, and
                ' strIDs_Other filters the observations looked up at assessed places further down.
                ' strIDs_Arten is only a scratch buffer, used first for species IDs and later for
                ' place GUIDs.
                Case clsTables.eTables.tblFFHBewertung

                    ' All three buffers are cleared because this branch fills them with filter
                    ' text rather than key lists.
                    strIDs.Clear()
                    strIDs_Arten.Clear()
                    strIDs_Other.Clear()

                    ' ARTEN
                    If Properties.FFH_Arten.Count > 0 Then
                        ' Species IDs are pasted into the SQL text as they stand, so each item
                        ' must already be a valid SQL value.
                        For Each strItem In Properties.FFH_Arten
                            ' Example: species IDs 12 and 40 give tblFFHBewertung.ID_Art IN
                            ' (12,40) in strIDs and tblDaten.ID_Art IN (12,40) in strIDs_Other.
                            If strIDs_Arten.Length > 0 Then strIDs_Arten.Append(",")
                            strIDs_Arten.Append(strItem)
                        Next

                        ' Every part is joined with AND, so each option that is set narrows the
                        ' result further.
                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        strIDs.Append("tblFFHBewertung.ID_Art IN (" & strIDs_Arten.ToString & ")")

                        If strIDs_Other.Length > 0 Then strIDs_Other.Append(" AND ")
                        strIDs_Other.Append("tblDaten.ID_Art IN (" & strIDs_Arten.ToString & ")")
                    End If

                    ' ZEITRAUM START
                    If Properties.FFH_Zeitraum_Start > 0 Then
                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        ' Example: a start year of 2010 becomes Jahr > 2009, which keeps 2010. A
                        ' start of 0 or less sets no lower bound.
                        strIDs.Append("tblFFHBewertung.Jahr > " & Properties.FFH_Zeitraum_Start - 1)

                        If strIDs_Other.Length > 0 Then strIDs_Other.Append(" AND ")
                        strIDs_Other.Append("tblDaten.Jahr > " & Properties.FFH_Zeitraum_Start - 1)
                    End If

                    ' ZEITRAUM ENDE
                    If Properties.FFH_Zeitraum_Ende > 0 Then
                        ' An end year of 0 or less sets no upper bound. An end of 2015 becomes
                        ' Jahr < 2016, so 2015 is included.
                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        strIDs.Append("tblFFHBewertung.Jahr < " & Properties.FFH_Zeitraum_Ende + 1)

                        If strIDs_Other.Length > 0 Then strIDs_Other.Append(" AND ")
                        strIDs_Other.Append("tblDaten.Jahr < " & Properties.FFH_Zeitraum_Ende + 1)
                    End If

                    ' BUNDESLAND
                    If Properties.FFH_Bundesland <> 0 Then
                        ' The state filter goes into strIDs only. It narrows the assessments but
                        ' not the observation query built later from strIDs_Other.
                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        ' The returned code is matched between hyphens inside ID_Ort_FFH_BfN. A
                        ' place matches when its ID holds the code as a hyphen-delimited part, and
                        ' so does any place whose parent matches.
                        Dim strBL As String = GetFFHBundeslandCode(Properties.FFH_Bundesland)
                        strIDs.Append("tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort_FFH_BfN LIKE '%-" & strBL & "-%' OR GUID_Parent IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort_FFH_BfN LIKE '%-" & strBL & "-%'))")
                    End If

                    ' With the option on and places selected, only assessments at those places are
                    ' read, batch by batch. Otherwise every assessment matching the filter is read
                    ' in one query.
                    If Properties.FFH_ExportSelectedOrte AndAlso _App.GUID_Orte_Export.Count > 0 Then
                        ' From here lstGUID_Data refers to the chosen place list held by _App.
                        lstGUID_Data = _App.GUID_Orte_Export

                        ' Emptied because it still holds the species list joined above.
                        strIDs_Arten.Clear()
                        For i As Integer = 0 To lstGUID_Data.Count - 1
                            If strIDs_Arten.Length > 0 Then strIDs_Arten.Append(",")
                            strIDs_Arten.Append(clsGlobalFunctions.FormatGUID(lstGUID_Data.Item(i), _App.Database.OLEDBConnection, , True))

                            ' The 200 characters held back must cover the SELECT text and the
                            ' filter appended from strIDs.
                            If strIDs_Arten.Length >= _App.Database.MaxQueryLength - 200 OrElse i = lstGUID_Data.Count - 1 Then
                                ' Example: with MaxQueryLength 8000 the place list is sent once it
                                ' reaches 7800 characters. Every batch query carries the same
                                ' filter from strIDs.
                                strQuery = "SELECT * FROM tblFFHBewertung WHERE GUID_Ort IN (" & strIDs_Arten.ToString & ")"
                                If strIDs.Length > 0 Then
                                    strQuery = strQuery & " AND " & strIDs.ToString
                                End If

                                ' Each batch reads all columns of the matching assessments.
                                objDS_Other = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                  strQuery,
                                                                                  _App.Database.CommandTimeOut, False,
                                                                                  _App.Database.OLEDBTransaction, True)

                                ' objDS is Nothing only for the first batch; later batches are
                                ' merged into it.
                                If objDS Is Nothing Then
                                    ' Copy gives objDS its own tables and rows, so objDS_Other can
                                    ' be disposed right after.
                                    objDS = objDS_Other.Copy
                                Else
                                    ' Merge adds this batch's rows to objDS, so after the loop
                                    ' objDS holds every batch.
                                    objDS.Merge(objDS_Other.Copy)
                                End If

                                If Not objDS_Other Is Nothing Then
                                    objDS_Other.Dispose()
                                    objDS_Other = Nothing
                                End If
                                strIDs_Arten.Clear()
                            End If

                        Next

                    Else
                        ' With no selected places, one query reads the assessments, or the whole
                        ' table when no option added a filter part.
                        strQuery = "SELECT * FROM tblFFHBewertung"
                        ' strIDs starts with a filter part and not with AND, so it can follow
                        ' WHERE as it is.
                        If strIDs.Length > 0 Then strQuery &= " WHERE " & strIDs.ToString

                        objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                      strQuery,
                                                                      _App.Database.CommandTimeOut, False,
                                                                      _App.Database.OLEDBTransaction, True)
                        ' Collects each distinct formatted place GUID once. The selected-places
                        ' branch above uses the chosen list as it stands.
                        lstGUID_Data.Clear()
                        ' Each GUID_Ort goes through NZ with an empty-string fallback and through
                        ' FormatGUID before the duplicate check. The check therefore compares
                        ' formatted text.
                        For Each Row As DataRow In objDS.Tables(0).Rows
                            Dim strGUID As String = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(Row("GUID_Ort"), "").ToString, _App.Database.OLEDBConnection, , True)
                            If Not lstGUID_Data.Contains(strGUID) Then
                                lstGUID_Data.Add(strGUID)
                            End If
                        Next
                    End If

                    ' Export with GUIDs-Field
                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            ' objDS is set in both branches. The selected-places loop runs at
                            ' least once because its list is not empty.
                            .MaxValue = objDS.Tables(0).Rows.Count
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblFFHBewertung)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Export
                    If Not CopyDataset(objDS, clsTables.eTables.tblFFHBewertung, True) Then Return False

                    ' A False from CopyDataset returns at once. Only an error flagged through
                    ' _HasWorkError reaches this block.
                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If


                    ' Observations at the assessed places, or at their direct child places, are
                    ' added to GUIDs_Daten. This has an effect only if tblDaten is exported after
                    ' this table, because the tblDaten branch reads GUIDs_Daten. That branch also
                    ' walks GUIDs_Daten only when IDs_Daten is empty.
                    If Properties.FFH_ExportBeobachtungen Then
                        ' Progress is resized to count places for this second pass.
                        If Not _Progress Is Nothing Then
                            With _Progress
                                .Value = 0
                                .MinValue = 0
                                .MaxValue = lstGUID_Data.Count
                                .Increment = 1
                                .InfoText = "Ermittle Beobachtungen (tblFFHBewertung)... Bitte warten..."
                                .Refresh()
                            End With
                        End If

                        ' The place list is joined again from the start, now for the observation
                        ' query.
                        strIDs_Arten.Clear()
                        For i = 0 To lstGUID_Data.Count - 1
                            If strIDs_Arten.Length > 0 Then strIDs_Arten.Append(",")
                            strIDs_Arten.Append(clsGlobalFunctions.FormatGUID(lstGUID_Data(i), _App.Database.OLEDBConnection, , True))

                            ' The place list appears twice in the query, so a batch is cut at half
                            ' of MaxQueryLength. With 8000 the list is sent once it reaches 4000
                            ' characters, which gives a query of about 8000 characters plus the
                            ' fixed text.
                            If strIDs_Arten.Length >= _App.Database.MaxQueryLength / 2 OrElse i = lstGUID_Data.Count - 1 Then
                                ' Beobachtungen
                                strIDs.Clear()
                                ' Only GUID_Daten is selected, as that is all that goes into
                                ' GUIDs_Daten.
                                strIDs.Append("SELECT GUID_Daten AS GUID_Daten FROM tblDaten ")
                                ' A place matches either as the observation's own place or as the
                                ' parent of the observation's place.
                                strIDs.Append("WHERE GUID_Ort IN (" + strIDs_Arten.ToString & ") OR  ")
                                strIDs.Append("GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Parent IN (" & strIDs_Arten.ToString & "))")

                                If strIDs_Other.Length > 0 Then strIDs.Append(" AND " & strIDs_Other.ToString)

                                ' objDS now takes the observation batch. The assessment rows it
                                ' held were already passed to CopyDataset.
                                objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                          strIDs.ToString,
                                                                          _App.Database.CommandTimeOut, False,
                                                                          _App.Database.OLEDBTransaction, True)

                                For Each Row As DataRow In objDS.Tables(0).Rows
                                    ' Rows without a valid GUID are skipped and never reach
                                    ' GUIDs_Daten.
                                    If Not clsGlobalFunctions.IsGUID(clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString) Then Continue For
                                    ' The GUID text is added as read, after the IsGUID test on the
                                    ' same NZ result.
                                    GUIDs_Daten.Add(clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString)
                                Next

                                ' Disposed per batch because objDS is read anew for each batch.
                                If Not objDS Is Nothing Then
                                    objDS.Dispose()
                                    objDS = Nothing
                                End If

                                ' Cleared so the next batch starts a fresh place list.
                                strIDs_Arten.Clear()
                            End If

                            ' One step per place GUID, matching the maximum set for this pass.
                            If Not _Progress Is Nothing Then _Progress.PerformStep()
                        Next
                    End If


                ' Same species, year and state filters as tblFFHBewertung, applied to LRT IDs, but
                ' with no observation filter. The assessment GUIDs collected after the read drive
                ' the export of tblFFHLRTBewertungArten.
                Case clsTables.eTables.tblFFHLRTBewertung

                    ' strIDs_Other is neither cleared nor read in this branch, since no
                    ' observation query follows here.
                    strIDs.Clear()
                    strIDs_Arten.Clear()

                    ' LRT
                    If Properties.FFH_LRT.Count > 0 Then
                        For Each strItem In Properties.FFH_LRT
                            If strIDs_Arten.Length > 0 Then strIDs_Arten.Append(",")
                            strIDs_Arten.Append(strItem)
                        Next

                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        strIDs.Append("tblFFHLRTBewertung.ID_LRT IN (" & strIDs_Arten.ToString & ")")
                    End If

                    ' ZEITRAUM START
                    If Properties.FFH_Zeitraum_Start > 0 Then
                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        strIDs.Append("tblFFHLRTBewertung.Jahr > " & Properties.FFH_Zeitraum_Start - 1)
                    End If

                    ' ZEITRAUM ENDE
                    If Properties.FFH_Zeitraum_Ende > 0 Then
                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        ' Example: an end year of 2020 becomes Jahr < 2021, so 2020 is kept. An
                        ' end of 0 or less sets no upper bound.
                        strIDs.Append("tblFFHLRTBewertung.Jahr < " & Properties.FFH_Zeitraum_Ende + 1)
                    End If

                    ' BUNDESLAND
                    If Properties.FFH_Bundesland <> 0 Then
                        If strIDs.Length > 0 Then strIDs.Append(" AND ")
                        Dim strBL As String = GetFFHBundeslandCode(Properties.FFH_Bundesland)
                        ' The same state match as in tblFFHBewertung, applied to the GUID_Ort of
                        ' the LRT assessments.
                        strIDs.Append("tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort_FFH_BfN LIKE '%-" & strBL & "-%' OR GUID_Parent IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort_FFH_BfN LIKE '%-" & strBL & "-%'))")
                    End If

                    ' Selected places are read in batches and merged as in the tblFFHBewertung
                    ' branch, with the same 200-character reserve for the fixed text and the
                    ' filter.
                    If Properties.FFH_ExportSelectedOrte AndAlso _App.GUID_Orte_Export.Count > 0 Then
                        lstGUID_Data = _App.GUID_Orte_Export


                        strIDs_Arten.Clear()
                        For i As Integer = 0 To lstGUID_Data.Count - 1
                            If strIDs_Arten.Length > 0 Then strIDs_Arten.Append(",")
                            strIDs_Arten.Append(clsGlobalFunctions.FormatGUID(lstGUID_Data.Item(i), _App.Database.OLEDBConnection, , True))

                            If strIDs_Arten.Length >= _App.Database.MaxQueryLength - 200 OrElse i = lstGUID_Data.Count - 1 Then
                                strQuery = "SELECT * FROM tblFFHLRTBewertung WHERE GUID_Ort IN (" & strIDs_Arten.ToString & ")"
                                If strIDs.Length > 0 Then
                                    strQuery = strQuery & " AND " & strIDs.ToString
                                End If

                                objDS_Other = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                                  strQuery,
                                                                                  _App.Database.CommandTimeOut, False,
                                                                                  _App.Database.OLEDBTransaction, True)

                                ' objDS is still Nothing for the first batch, as nothing earlier
                                ' in this branch assigns it.
                                If objDS Is Nothing Then
                                    objDS = objDS_Other.Copy
                                Else
                                    objDS.Merge(objDS_Other.Copy)
                                End If

                                If Not objDS_Other Is Nothing Then
                                    objDS_Other.Dispose()
                                    objDS_Other = Nothing
                                End If
                                strIDs_Arten.Clear()
                            End If

                        Next

                    Else
                        ' Without selected places, one query reads all assessments matching the
                        ' filter, or the whole table when no filter part was added.
                        strQuery = "SELECT * FROM tblFFHLRTBewertung"
                        If strIDs.Length > 0 Then strQuery &= " WHERE " & strIDs.ToString

                        objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                      strQuery,
                                                                      _App.Database.CommandTimeOut, False,
                                                                      _App.Database.OLEDBTransaction, True)

                    End If

                    ' The GUIDs are formatted once here, so the batch loop below appends them
                    ' unchanged.
                    lstGUID_Data.Clear()
                    ' One formatted GUID per assessment row. No duplicate check is made here,
                    ' unlike the place list of tblFFHBewertung.
                    For Each Row As DataRow In objDS.Tables(0).Rows
                        Dim strGUID As String = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(Row("GUID_Bewertung"), "").ToString, _App.Database.OLEDBConnection, , True)
                        lstGUID_Data.Add(strGUID)
                    Next

                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            ' One step per assessment row. The GUID list built above has the same
                            ' count.
                            .MaxValue = objDS.Tables(0).Rows.Count
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblFFHLRTBewertung)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Export
                    If Not CopyDataset(objDS, clsTables.eTables.tblFFHLRTBewertung, True) Then Return False

                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If

                    ' Arten
                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            ' The second pass counts assessment GUIDs, one step each.
                            .MaxValue = lstGUID_Data.Count
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblFFHLRTBewertungArten)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Reused for the assessment GUIDs, which were already formatted when they were
                    ' collected.
                    strIDs_Arten.Clear()
                    For i = 0 To lstGUID_Data.Count - 1
                        If strIDs_Arten.Length > 0 Then strIDs_Arten.Append(",")
                        strIDs_Arten.Append(lstGUID_Data(i))

                        ' Cut at the full MaxQueryLength, because the list appears only once in
                        ' this query.
                        If strIDs_Arten.Length >= _App.Database.MaxQueryLength OrElse i = lstGUID_Data.Count - 1 Then
                            ' strIDs now holds the whole query text of the batch, not a key list.
                            strIDs.Clear()
                            strIDs.Append("SELECT * FROM tblFFHLRTBewertungArten ")
                            strIDs.Append("WHERE GUID_Bewertung IN (" + strIDs_Arten.ToString & ")")

                            ' Each batch is read and copied to the export before the next batch
                            ' replaces objDS.
                            objDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                      strIDs.ToString,
                                                                      _App.Database.CommandTimeOut, False,
                                                                      _App.Database.OLEDBTransaction, True)

                            ' Export
                            If Not CopyDataset(objDS, clsTables.eTables.tblFFHLRTBewertungArten, True) Then Return False
                            ' The error check runs per batch here, so a failure stops the branch
                            ' at once with WorkError instead of after the loop.
                            If _HasWorkError Then
                                StopExport(True)
                                _WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkError()
                                Return False
                            End If

                            ' Cleared only after a batch has been copied.
                            strIDs_Arten.Clear()
                        End If

                        If Not _Progress Is Nothing Then _Progress.PerformStep()
                    Next

                    ' ####################################
                    ' Join with tblGeometrie
                    ' ####################################

                Case clsTables.eTables.tblGeometrie
                    ' Place keys come from GUIDs_OrteUndGebiete. They are used only when just the
                    ' used places are exported.
                    GUIDs_Export = GUIDs_OrteUndGebiete

                    ' Export only used entries
                    If Properties.MasterData_OnlyUsed_OrteUndGebiete Then
                        ' Example: 1200 place GUIDs give a maximum of 1200, one step per GUID in
                        ' the loop below.
                        intCount = GUIDs_Export.Count
                    Else
                        ' In the whole-table case the progress maximum adds the row counts of
                        ' every table the whole-table path below copies. The DCount filters must
                        ' therefore stay in step with the subqueries passed there. In the
                        ' used-entries case there is one step per place GUID instead.
                        intCount = 0
                        If Properties.ExportDeleted_Masterdata Then
                            ' Without a filter the count covers every place row, deleted ones
                            ' included, and each dependant is counted through a subquery on all
                            ' places.
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieDetails", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieShapeData", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieTimeLine", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieJournal", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieRegionMapping", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Flag_Deleted=0 keeps only places not marked deleted. It applies to
                            ' the places and, through the subquery, to their dependants.
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieDetails", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieShapeData", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieTimeLine", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieJournal", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieRegionMapping", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If


                        ' Correction elements and lock rows are counted only when their options
                        ' are on, matching the gated export calls below.
                        If Properties.ExportKorrekturElemente Then
                            If Properties.ExportDeleted_Masterdata Then
                                intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblKorrekturElemente", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            Else
                                intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblKorrekturElemente", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            End If
                        End If

                        If Properties.LockStatus_OrteUndGebiete Then
                            If Properties.ExportDeleted_Masterdata Then
                                ' The count filters lock rows by ID_Entity=2, and the place
                                ' exports below pass 2 with tblLockStatus.
                                intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Entity=2 AND GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            Else
                                intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Entity=2 AND GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            End If
                        End If
                    End If


                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblGeometrie)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Export only used entries
                    If Properties.MasterData_OnlyUsed_OrteUndGebiete Then
                        strIDs.Clear()
                        ' Batches are cut at MaxQueryLength or at the last GUID, with no cap on
                        ' the key count. Each place dependant is exported for the same batch
                        ' before strIDs is cleared, and the first failure leaves the loop. The
                        ' cancel check before each key works as in the other key loops.
                        For i As Integer = 0 To GUIDs_Export.Count - 1

                            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                                StopExport(True)
                                _WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkCanceled()
                                Return False
                            End If

                            ' An empty buffer marks the first key of a batch, so that key is added
                            ' without a comma.
                            If strIDs.ToString = "" Then
                                strIDs.Append(clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                            Else
                                strIDs.Append("," & clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                            End If

                            ' Export-GUIDs and Tables
                            If strIDs.ToString.Length > _App.Database.MaxQueryLength OrElse i = GUIDs_Export.Count - 1 Then

                                ' Export Geometrie
                                ExportTableEx(clsTables.eTables.tblGeometrie, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblGeometrieDetails
                                ExportTableEx(clsTables.eTables.tblGeometrieDetails, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblGeometrieOrtstypen
                                ExportTableEx(clsTables.eTables.tblGeometrieOrtstypen, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblGeometrieTimeLine
                                ExportTableEx(clsTables.eTables.tblGeometrieTimeLine, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblGeometrieJournal
                                ExportTableEx(clsTables.eTables.tblGeometrieJournal, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblGeometrieShapeData
                                ExportTableEx(clsTables.eTables.tblGeometrieShapeData, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblGeometrieRegionMapping
                                ExportTableEx(clsTables.eTables.tblGeometrieRegionMapping, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export MasterData tblKorrekturelemente
                                If Properties.ExportKorrekturElemente Then
                                    ' The place loop passes 2 with both tblKorrekturElemente and
                                    ' tblLockStatus, while the observation branches pass 1 with
                                    ' these tables.
                                    ExportTableEx(clsTables.eTables.tblKorrekturElemente, strIDs.ToString, , , 2)
                                    If _HasWorkError Then
                                        Exit For
                                    End If
                                End If

                                ' Export LockStatus for tblGeometrie
                                If Properties.LockStatus_OrteUndGebiete Then
                                    ExportTableEx(clsTables.eTables.tblLockStatus, strIDs.ToString, , , 2)
                                    If _HasWorkError Then
                                        Exit For
                                    End If
                                End If


                                ' Cleared after every place dependant of the batch has been
                                ' exported.
                                strIDs.Clear()

                            End If

                            ' One step per place GUID, matching the maximum of this path.
                            If Not _Progress Is Nothing Then _Progress.PerformStep()
                        Next

                    Else

                        ' blnOK makes every later step skip after the first failure, and
                        ' _HasWorkError stays set for the check after this branch.
                        Dim blnOK As Boolean = True

                        ' Export tblGeometrie
                        If blnOK Then
                            ' An empty key list with True as the fourth argument marks a
                            ' whole-table copy of tblGeometrie. The Flag_Deleted choice below
                            ' applies only to the subqueries of the dependants.
                            ExportTableEx(clsTables.eTables.tblGeometrie, "", , True)
                            If _HasWorkError Then
                                blnOK = False
                            End If
                        End If

                        ' With deleted master data included, the subqueries select every place.
                        ' Otherwise they select only places with Flag_Deleted=0. The progress
                        ' count above uses the same split.
                        If Properties.ExportDeleted_Masterdata Then

                            ' Export tblGeometrieDetails
                            If blnOK Then
                                ' Here the second argument carries subquery text rather than a key
                                ' list, so all places it selects are covered in one call.
                                ExportTableEx(clsTables.eTables.tblGeometrieDetails, "SELECT GUID_Ort FROM tblGeometrie", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieOrtstypen
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieOrtstypen, "SELECT GUID_Ort FROM tblGeometrie", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieTimeLine
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieTimeLine, "SELECT GUID_Ort FROM tblGeometrie", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieJournal
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieJournal, "SELECT GUID_Ort FROM tblGeometrie", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieShapeData
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieShapeData, "SELECT GUID_Ort FROM tblGeometrie", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieRegionMapping
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieRegionMapping, "SELECT GUID_Ort FROM tblGeometrie", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export MasterData tblKorrekturelemente
                            If Properties.ExportKorrekturElemente Then
                                If blnOK Then
                                    ExportTableEx(clsTables.eTables.tblKorrekturElemente, "SELECT GUID_Ort FROM tblGeometrie", , True, 2)
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If
                            End If

                            ' Export LockStatus for tblGeometrie
                            If Properties.LockStatus_OrteUndGebiete Then
                                If blnOK Then
                                    ExportTableEx(clsTables.eTables.tblLockStatus, "SELECT GUID_Ort FROM tblGeometrie", , True, 2)
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If
                            End If


                        Else

                            ' Export tblGeometrieDetails
                            If blnOK Then
                                ' The same calls as above, with subqueries limited to places not
                                ' marked deleted.
                                ExportTableEx(clsTables.eTables.tblGeometrieDetails, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieOrtstypen
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieOrtstypen, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieTimeLine
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieTimeLine, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieJournal
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieJournal, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieShapeData
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieShapeData, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export tblGeometrieRegionMapping
                            If blnOK Then
                                ExportTableEx(clsTables.eTables.tblGeometrieRegionMapping, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True)
                                If _HasWorkError Then
                                    blnOK = False
                                End If
                            End If

                            ' Export MasterData tblKorrekturelemente
                            If Properties.ExportKorrekturElemente Then
                                If blnOK Then
                                    ExportTableEx(clsTables.eTables.tblKorrekturElemente, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True, 2)
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If
                            End If

                            ' Export LockStatus for tblGeometrie
                            If Properties.LockStatus_OrteUndGebiete Then
                                If blnOK Then
                                    ExportTableEx(clsTables.eTables.tblLockStatus, "SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0", , True, 2)
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If
                            End If

                        End If

                    End If

                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If


                Case clsTables.eTables.tblRegionen
                    ' Region keys come from GUIDs_Regionen. tblRegionen has no dependants, so each
                    ' batch is one export call.
                    GUIDs_Export = GUIDs_Regionen

                    ' Export only used entries
                    blnOnlyExportUsedEntries = Properties.MasterData_OnlyUsed_Regionen
                    ' With the option off, the whole table is copied, and progress is sized by a
                    ' row count that follows the same deleted-rows rule.
                    If blnOnlyExportUsedEntries Then
                        ' Example: 85 region GUIDs give a maximum of 85.
                        intCount = GUIDs_Export.Count
                    Else
                        intCount = 0
                        ' With deleted master data included, every region row counts; otherwise
                        ' only rows with Flag_Deleted=0 count.
                        If Properties.ExportDeleted_Masterdata Then
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRegionen", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRegionen", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    End If


                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblRegionen)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Export only used entries
                    If blnOnlyExportUsedEntries Then
                        strIDs.Clear()
                        ' The same batching as the place loop: a batch is cut at MaxQueryLength or
                        ' at the last GUID, with the cancel check before each key.
                        For i As Integer = 0 To GUIDs_Export.Count - 1

                            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                                StopExport(True)
                                _WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkCanceled()
                                Return False
                            End If

                            If strIDs.ToString = "" Then
                                strIDs.Append(clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                            Else
                                strIDs.Append("," & clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                            End If

                            ' Export-GUIDs and Tables
                            If strIDs.ToString.Length > _App.Database.MaxQueryLength OrElse i = GUIDs_Export.Count - 1 Then

                                ' Export tblRegionen
                                ExportTableEx(clsTables.eTables.tblRegionen, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If
                                strIDs.Clear()
                            End If

                            If Not _Progress Is Nothing Then _Progress.PerformStep()
                        Next

                    Else
                        ' Export whole Table
                        ExportTableEx(clsTables.eTables.tblRegionen, , , True)
                    End If


                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If

                    ' ####################################
                    ' Join with tblBeobachter
                    ' ####################################

                Case clsTables.eTables.tblAtlas,
                clsTables.eTables.tblBeobachter,
                clsTables.eTables.tblHerkunft,
                clsTables.eTables.tblLiteratur,
                clsTables.eTables.tblRinge,
                clsTables.eTables.tblRingserien,
                clsTables.eTables.tblSammlung
                    ' Each table here picks its key collection, option, label and progress count.
                    ' tblRingserien is always copied whole, and tblRinge always goes through the
                    ' used-entries loop.
                    Select Case Table
                        Case clsTables.eTables.tblAtlas
                            GUIDs_Export = GUIDs_Atlas
                            blnOnlyExportUsedEntries = Properties.MasterData_OnlyUsed_Atlas
                            strWorkText = "Exportiere Daten (tblAtlas)... Bitte warten..."
                            If blnOnlyExportUsedEntries Then
                                intCount = GUIDs_Export.Count
                            Else
                                ' With deleted master data included the plain row count is used;
                                ' otherwise only rows with Flag_Deleted=0 count.
                                If Properties.ExportDeleted_Masterdata Then
                                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblAtlas", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                Else
                                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblAtlas", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                End If
                            End If
                        Case clsTables.eTables.tblBeobachter
                            GUIDs_Export = GUIDs_Beobachter
                            blnOnlyExportUsedEntries = Properties.MasterData_OnlyUsed_Beobachter
                            strWorkText = "Exportiere Daten (tblBeobachter)... Bitte warten..."
                            If blnOnlyExportUsedEntries Then
                                intCount = GUIDs_Export.Count
                            Else
                                intCount = 0
                                If Properties.ExportDeleted_Masterdata Then
                                    ' The observer count adds three of the dependant tables, each
                                    ' filtered through a subquery on tblBeobachter.
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingausgabe", "GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachterLizenzen", "GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachterMapping", "GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                Else
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingausgabe", "GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachterLizenzen", "GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachterMapping", "GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                End If
                            End If
                        Case clsTables.eTables.tblHerkunft
                            GUIDs_Export = GUIDs_Herkunft
                            blnOnlyExportUsedEntries = Properties.MasterData_OnlyUsed_Herkunft
                            strWorkText = "Exportiere Daten (tblHerkunft)... Bitte warten..."
                            If blnOnlyExportUsedEntries Then
                                intCount = GUIDs_Export.Count
                            Else
                                If Properties.ExportDeleted_Masterdata Then
                                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblHerkunft", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                Else
                                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblHerkunft", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                End If
                            End If
                        Case clsTables.eTables.tblLiteratur
                            GUIDs_Export = GUIDs_Literatur
                            blnOnlyExportUsedEntries = Properties.MasterData_OnlyUsed_Literatur
                            strWorkText = "Exportiere Daten (tblLiteratur)... Bitte warten..."
                            If blnOnlyExportUsedEntries Then
                                intCount = GUIDs_Literatur.Count
                            Else
                                intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteratur", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                            End If
                        Case clsTables.eTables.tblSammlung
                            GUIDs_Export = GUIDs_Sammlung
                            blnOnlyExportUsedEntries = Properties.MasterData_OnlyUsed_Sammlung
                            strWorkText = "Exportiere Daten (tblSammlung)... Bitte warten..."
                            If blnOnlyExportUsedEntries Then
                                intCount = GUIDs_Export.Count
                            Else
                                If Properties.ExportDeleted_Masterdata Then
                                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblSammlung", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                Else
                                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblSammlung", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                End If
                            End If
                        ' No key collection is set, since tblRingserien only takes the whole-table
                        ' path.
                        Case clsTables.eTables.tblRingserien
                            blnOnlyExportUsedEntries = False
                            ' This count has no Flag_Deleted filter, whatever
                            ' ExportDeleted_Masterdata holds.
                            intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingserien", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                        Case clsTables.eTables.tblRinge
                            ' tblRinge is keyed by observer GUIDs from
                            ' _App.GUID_Beobachter_Export. With none there is nothing to export,
                            ' and True lets the export go on.
                            blnOnlyExportUsedEntries = True
                            ' lstGUID_Data refers to the observer list held by _App.
                            lstGUID_Data = _App.GUID_Beobachter_Export
                            If lstGUID_Data.Count = 0 Then
                                Return True
                            End If
                            ' A new collection is built so the shared key loop below can walk the
                            ' observers like the key collections of the other tables.
                            GUIDs_Export = New clsGUIDCollection(_App)
                            strWorkText = "Exportiere Daten (tblRinge)... Bitte warten..."

                            ' count for status bar
                            strIDs.Clear()
                            intCount = 0
                            ' This loop fills GUIDs_Export from the observer list. It counts rings
                            ' for the progress maximum in batches cut by the same length rule as
                            ' the export.
                            For i As Integer = 0 To lstGUID_Data.Count - 1
                                GUIDs_Export.Add(lstGUID_Data.Item(i))
                                If strIDs.ToString = "" Then
                                    strIDs.Append(clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                                Else
                                    strIDs.Append("," & clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                                End If

                                ' Export-GUIDs and Tables
                                If strIDs.ToString.Length > _App.Database.MaxQueryLength OrElse i = lstGUID_Data.Count - 1 Then
                                    ' The ring counts of all observer batches are summed into the
                                    ' progress maximum.
                                    intCount += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRinge", "GUID_Beobachter IN (" & strIDs.ToString & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                    strIDs.Clear()
                                End If
                            Next
                    End Select

                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = strWorkText
                            .Refresh()
                        End With
                    End If

                    ' Export only used entries
                    If blnOnlyExportUsedEntries Then
                        strIDs.Clear()
                        ' Batches here are cut at half of MaxQueryLength or at the last GUID.
                        ' Example: with 8000, a batch is sent once its text passes 4000
                        ' characters. The cancel check before each key works as in the other key
                        ' loops.
                        For i As Integer = 0 To GUIDs_Export.Count - 1

                            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                                StopExport(True)
                                _WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkCanceled()
                                Return False
                            End If

                            ' An empty buffer marks the first key of a batch, so that key is added
                            ' without a comma.
                            If strIDs.ToString = "" Then
                                strIDs.Append(clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                            Else
                                strIDs.Append("," & clsGlobalFunctions.FormatGUID(GUIDs_Export.Item(i), _App.Database.OLEDBConnection, , True))
                            End If

                            ' Export-GUIDs and Tables
                            If strIDs.ToString.Length > _App.Database.MaxQueryLength / 2 OrElse i = GUIDs_Export.Count - 1 Then
                                ' Each table exports its own batch. Observers and tblHerkunft also
                                ' export their dependants for the same keys before the buffer is
                                ' cleared.
                                Select Case Table
                                    Case clsTables.eTables.tblAtlas
                                        ExportTableEx(clsTables.eTables.tblAtlas, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                    ' Observer dependants are exported for the same keys, right
                                    ' after tblBeobachter.
                                    Case clsTables.eTables.tblBeobachter
                                        ' Export tblBeobachter
                                        ExportTableEx(clsTables.eTables.tblBeobachter, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                        ' Export tblBeobachterLizenzen
                                        ExportTableEx(clsTables.eTables.tblBeobachterLizenzen, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                        ' Export tblBeobachterMapping
                                        ExportTableEx(clsTables.eTables.tblBeobachterMapping, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                        ' Export tblRingausgabe
                                        ExportTableEx(clsTables.eTables.tblRingausgabe, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                        ' Export LockStatus for tblBeobachter
                                        If Properties.LockStatus_Beobachter Then
                                            ' The trailing value passed with tblLockStatus is 3
                                            ' for observers, 4 for tblHerkunft and 2 for places.
                                            ExportTableEx(clsTables.eTables.tblLockStatus, strIDs.ToString, , , 3)
                                            If _HasWorkError Then
                                                Exit For
                                            End If
                                        End If

                                    Case clsTables.eTables.tblLiteratur
                                        ' Export tblLiteratur
                                        ExportTableEx(clsTables.eTables.tblLiteratur, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                    Case clsTables.eTables.tblHerkunft

                                        ' Export tblHerkunft
                                        ExportTableEx(clsTables.eTables.tblHerkunft, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                        ' Export LockStatus for tblHerkunft
                                        If Properties.LockStatus_Herkunft Then
                                            ExportTableEx(clsTables.eTables.tblLockStatus, strIDs.ToString, , , 4)
                                            If _HasWorkError Then
                                                Exit For
                                            End If
                                        End If

                                    Case clsTables.eTables.tblSammlung
                                        ' Export tblSammlung
                                        ExportTableEx(clsTables.eTables.tblSammlung, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                    ' tblRinge is exported for each batch of the observer GUIDs
                                    ' gathered above.
                                    Case clsTables.eTables.tblRinge
                                        ' Export tblRinge
                                        ExportTableEx(clsTables.eTables.tblRinge, strIDs.ToString)
                                        If _HasWorkError Then
                                            Exit For
                                        End If

                                End Select

                                ' Cleared after the table's exports for this batch.
                                strIDs.Clear()
                            End If

                            If Not _Progress Is Nothing Then _Progress.PerformStep()
                        Next
                    Else
                        ' With the option off, each table is copied whole. Observer and Herkunft
                        ' dependants then follow, filtered by subquery.
                        Select Case Table
                            Case clsTables.eTables.tblAtlas
                                ' Export ganze Tabelle kopieren
                                ExportTableEx(clsTables.eTables.tblAtlas, , , True)

                            Case clsTables.eTables.tblBeobachter
                                ' blnOK is local to this Case. After the first failure it skips
                                ' every later step, and _HasWorkError stays set for the check
                                ' after the Select.
                                Dim blnOK As Boolean = True
                                ' Export tblBeobachter
                                If blnOK Then
                                    ExportTableEx(clsTables.eTables.tblBeobachter, , , True)
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If

                                ' Export tblBeobachterlizenzen
                                If blnOK Then
                                    ' Deleted observers' licences are included only when deleted
                                    ' master data is exported.
                                    If Properties.ExportDeleted_Masterdata Then
                                        ' Each observer dependant is selected through a subquery
                                        ' on tblBeobachter, with the same deleted-rows split as
                                        ' the count above.
                                        ExportTableEx(clsTables.eTables.tblBeobachterLizenzen, "SELECT GUID_Beobachter FROM tblBeobachter", , True)
                                    Else
                                        ExportTableEx(clsTables.eTables.tblBeobachterLizenzen, "SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0", , True)
                                    End If
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If

                                ' Export tblBeobachterMapping
                                If blnOK Then
                                    If Properties.ExportDeleted_Masterdata Then
                                        ExportTableEx(clsTables.eTables.tblBeobachterMapping, "SELECT GUID_Beobachter FROM tblBeobachter", , True)
                                    Else
                                        ExportTableEx(clsTables.eTables.tblBeobachterMapping, "SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0", , True)
                                    End If
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If

                                ' Export tblRingausgabe
                                If blnOK Then
                                    If Properties.ExportDeleted_Masterdata Then
                                        ExportTableEx(clsTables.eTables.tblRingausgabe, "SELECT GUID_Beobachter FROM tblBeobachter", , True)
                                    Else
                                        ExportTableEx(clsTables.eTables.tblRingausgabe, "SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0", , True)
                                    End If
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If

                                ' Export tblRinge
                                If blnOK Then
                                    If Properties.ExportDeleted_Masterdata Then
                                        ' tblRinge follows the observers on this path, selected
                                        ' through the same subquery.
                                        ExportTableEx(clsTables.eTables.tblRinge, "SELECT GUID_Beobachter FROM tblBeobachter", , True)
                                    Else
                                        ExportTableEx(clsTables.eTables.tblRinge, "SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0", , True)
                                    End If
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If


                                ' Export LockStatus for tblBeobachter
                                If blnOK Then
                                    ' The lock step runs only with LockStatus_Beobachter on. The
                                    ' error check below it runs either way.
                                    If Properties.LockStatus_Beobachter Then
                                        If Properties.ExportDeleted_Masterdata Then
                                            ExportTableEx(clsTables.eTables.tblLockStatus, "SELECT GUID_Beobachter FROM tblBeobachter", ,, 3)
                                        Else
                                            ExportTableEx(clsTables.eTables.tblLockStatus, "SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0", ,, 3)
                                        End If
                                    End If
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If

                            Case clsTables.eTables.tblHerkunft
                                Dim blnOK As Boolean = True
                                ' Export tblHerkunft
                                If blnOK Then
                                    ExportTableEx(clsTables.eTables.tblHerkunft, , , True)
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If

                                ' Export LockStatus for tblHerkunft
                                If blnOK Then
                                    If Properties.LockStatus_Herkunft Then
                                        If Properties.ExportDeleted_Masterdata Then
                                            ' Lock rows of tblHerkunft are selected through a
                                            ' subquery on GUID_Herkunft, with the same
                                            ' deleted-rows split.
                                            ExportTableEx(clsTables.eTables.tblLockStatus, "SELECT GUID_Herkunft FROM tblHerkunft", , , 4)
                                        Else
                                            ExportTableEx(clsTables.eTables.tblLockStatus, "SELECT GUID_Herkunft FROM tblHerkunft WHERE Flag_Deleted=0", , , 4)
                                        End If
                                    End If
                                    If _HasWorkError Then
                                        blnOK = False
                                    End If
                                End If

                            Case clsTables.eTables.tblSammlung
                                ' Export ganze Tabelle kopieren
                                ExportTableEx(clsTables.eTables.tblSammlung, , , True)

                            Case clsTables.eTables.tblLiteratur
                                ' Export ganze Tabelle kopieren
                                ExportTableEx(clsTables.eTables.tblLiteratur, , , True)

                            Case clsTables.eTables.tblRingserien
                                ' Export ganze Tabelle kopieren
                                ExportTableEx(clsTables.eTables.tblRingserien, , , True)

                        End Select
                    End If

                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If


                Case clsTables.eTables.tblLiteraturMapping
                    ' ####################################
                    ' Join with tblArt
                    ' ####################################

                    ' Export only used entries
                    If Properties.MasterData_OnlyUsed_Literatur Then
                        ' With the option on, progress counts species IDs. With it off, progress
                        ' counts mapping rows and the table is copied whole.
                        intCount = IDs_Art.Count
                    Else
                        ' Example: 5000 mapping rows give a maximum of 5000 for the whole-table
                        ' copy.
                        intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteraturMapping", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    End If

                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblLiteraturMapping)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Export only used entries
                    If Properties.MasterData_OnlyUsed_Literatur Then
                        strIDs.Clear()
                        intCount = 0
                        ' Walks the species IDs. The cancel check before each ID works as in the
                        ' other key loops.
                        For i As Integer = 0 To IDs_Art.Count - 1
                            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                                StopExport(True)
                                _WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkCanceled()
                                Return False
                            End If


                            ' Species IDs are appended as plain numbers, with a comma before every
                            ' ID except the first.
                            If strIDs.ToString = "" Then
                                strIDs.Append(IDs_Art(i))
                            Else
                                strIDs.Append("," & IDs_Art(i))
                            End If

                            ' intCount counts the IDs of the current batch. A batch is sent once
                            ' it passes 200 IDs, so full batches hold 201, and no length test is
                            ' made. Example: 450 IDs give batches of 201, 201 and 48.
                            intCount += 1

                            ' Export-tables
                            If intCount > 200 OrElse i = IDs_Art.Count - 1 Then
                                ' Export tblLiteraturmapping
                                ExportTableEx(clsTables.eTables.tblLiteraturMapping, strIDs.ToString, , , 2)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                strIDs.Clear()
                                ' Reset with the buffer so the next batch counts from zero.
                                intCount = 0
                            End If

                            If Not _Progress Is Nothing Then _Progress.PerformStep()
                        Next

                    Else
                        ExportTableEx(clsTables.eTables.tblLiteraturMapping, , , True)
                    End If

                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If

                Case clsTables.eTables.tblFilesMapping
                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            ' One progress step per prepared key list.
                            .MaxValue = GUIDs_FilesParents.Querys.Count
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblFilesMapping)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Each entry of Querys is one prepared key list, exported with one call and
                    ' one progress step. No cancel check runs inside this loop.
                    For Each strQuery In GUIDs_FilesParents.Querys
                        ' tblFilesMapping
                        ExportTableEx(clsTables.eTables.tblFilesMapping, strQuery)
                        ' A failure stops the loop, and the later prepared lists are not exported.
                        ' WorkError is raised once after the loop.
                        If _HasWorkError Then
                            Exit For
                        End If

                        If Not _Progress Is Nothing Then _Progress.PerformStep()
                    Next


                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If

                Case clsTables.eTables.tblFiles
                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = GUIDs_File.Querys.Count
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblFiles)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ' Same scheme as tblFilesMapping: one call and one progress step per prepared
                    ' key list, with no cancel check.
                    For Each strQuery In GUIDs_File.Querys
                        ' tblFiles
                        ExportTableEx(clsTables.eTables.tblFiles, strQuery)
                        ' As for tblFilesMapping, a failure stops the loop and skips the remaining
                        ' prepared lists.
                        If _HasWorkError Then
                            Exit For
                        End If

                        If Not _Progress Is Nothing Then _Progress.PerformStep()
                    Next


                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If


                Case clsTables.eTables.tblDeletedRecords
                    ' Always copied whole; the row count only sizes the progress bar.
                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblDeletedRecords)... Bitte warten..."
                            .Refresh()
                        End With
                    End If

                    ExportTableEx(clsTables.eTables.tblDeletedRecords, , , True)

                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If


                Case clsTables.eTables.tblArten
                    ' ####################################
                    ' Join with tblArt
                    ' ####################################

                    ' With the reference lists the whole species list follows in DoExport; the used
                    ' species alone would then stand twice in the file.
                    If _IDs_Art Is Nothing OrElse Properties.ExportReferences Then
                        ' No species collected means nothing to export, and returning True lets
                        ' the export go on.
                        Return True
                    End If

                    ' An empty collected list also returns True, before any progress display is
                    ' set.
                    If _IDs_Art.Count = 0 Then
                        Return True
                    End If

                    ' Only species in the ID list are exported; tblArten has no whole-table path.
                    blnOnlyExportUsedEntries = True
                    ' One step per species ID. Example: 450 IDs give MaxValue 450.
                    intCount = _IDs_Art.Count

                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = "Exportiere Daten (tblArten)... Bitte warten..."
                            .Refresh()
                        End With
                    End If


                    ' Export only used entries
                    If blnOnlyExportUsedEntries Then

                        strIDs.Clear()
                        intCount = 0
                        For i As Integer = 0 To IDs_Art.Count - 1

                            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                                StopExport(True)
                                _WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkCanceled()
                                Return False
                            End If

                            ' An empty buffer marks the first ID of a batch, so that ID is added
                            ' without a comma.
                            If strIDs.ToString = "" Then
                                strIDs.Append(IDs_Art(i))
                            Else
                                strIDs.Append("," & IDs_Art(i))
                            End If

                            ' The 201-ID batch rule of tblLiteraturMapping applies here too. Every
                            ' species dependant is exported for the same batch before the buffer
                            ' is cleared.
                            intCount += 1

                            ' Export-tables
                            If intCount > 200 OrElse i = IDs_Art.Count - 1 Then
                                ' Export tblArten
                                ExportTableEx(clsTables.eTables.tblArten, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblArtenAnmerkung
                                ExportTableEx(clsTables.eTables.tblArtenMemos, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblArtenTVV
                                ExportTableEx(clsTables.eTables.tblArtenDetails, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblArtenAnmerkungTVV
                                ExportTableEx(clsTables.eTables.tblArtenMemosBundesland, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblArtenRegionenGefaehrdung
                                ExportTableEx(clsTables.eTables.tblArtenRegionMapping, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblArtenRoteListeStatus
                                ExportTableEx(clsTables.eTables.tblArtenPhaenogramm, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Export tblArtenSchutz
                                ExportTableEx(clsTables.eTables.tblArtengruppenMapping, strIDs.ToString)
                                If _HasWorkError Then
                                    Exit For
                                End If

                                ' Cleared with the counter once the batch has been exported.
                                strIDs.Clear()
                                intCount = 0
                            End If

                            If Not _Progress Is Nothing Then _Progress.PerformStep()
                        Next
                    End If
                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If

                    ' ####################################
                    '   Export selected table
                    ' ####################################
                Case Else
                    ' Any table not handled above is copied whole, with its row count as the
                    ' progress maximum.
                    tblTable = New clsTable(Table)
                    ' The table name from clsTable serves both the row count and the progress
                    ' text.
                    intCount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", tblTable.TableName, , _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    strWorkText = "Exportiere Daten (" & tblTable.TableName & ")... Bitte warten..."

                    If Not _Progress Is Nothing Then
                        With _Progress
                            .Value = 0
                            .MinValue = 0
                            .MaxValue = intCount
                            .Increment = 1
                            .InfoText = strWorkText
                            .Refresh()
                        End With
                    End If

                    ' Export table
                    ExportTableEx(Table, , , True)
                    If _HasWorkError Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkError()
                        Return False
                    End If
            End Select

            ' Reached when the chosen branch finished without a cancel or a work error. Branches
            ' with nothing to export have already returned True.
            Return True
        Catch ex As Exception
            ' The original exception stays as InnerException, and the message carries the table
            ' name.
            Throw New Exception("Eine Tabelle konnte nicht erfolgreich exportiert werden. (" & Table.ToString & ")", ex)
        Finally
            ' Runs on every return path. It releases whatever dataset objDS holds last.
            clsGlobalFunctions.DisposeDataset(objDS)
        End Try
    End Function
#End Region

#End Region


End Class
