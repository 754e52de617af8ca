' Rebuilds the correction notes in tblKorrekturInformationen for ring records of add-in 13 (the
' BatBase method) and add-in 14 (the BirdBase method), but only when the database is SQL Server or
' PostgreSQL. Each DoWork method first counts pending records, meaning valid,
' Flag_KorrekturDataValid 0 and not locked. It then repeatedly reads up to 1000 such rows, loads
' every observation of each distinct ring once, runs the checker on them and collects the GUIDs of
' the ringing and recovery records. A group is flushed by deleting the old notes in the add-in's
' type range (101 to 199 or 1 to 99), inserting the checker's notes and setting the flag to 1,
' which drops those records from the next read. The checker and observation objects are reused for
' every ring, so notes pile up in the checker until a flush resets it.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Imports System.Text
Imports System.Windows.Forms

Partial Public Class clsDataMaintenance

#Region "Properties"








#End Region

#Region "Progress"



#End Region

#Region "Private Methods"

    '''<summary>
    ''' Aktualisierung der Korrektur-Informationen
    '''</summary>
    Private Function DoWork_BatBase_KorrekturInformationen() As Boolean

        ' bRet is never changed, so the method returns True on every path, including skips,
        ' cancellation and a reached cap.
        Dim bRet As Boolean = True
        Dim lCount As Integer = 0
        Dim sSQL As New StringBuilder, dstR As DataSet, lCheckCount As Integer
        Dim oCheck As clsCheckBatBaseBeobachtung
        Dim oBeob As clsBatBaseBeobachtungen
        Dim sbGUIDs As New StringBuilder
        Dim rrow As DataRow
        Dim sStatus As String
        ' Though a List, this works as the set of ring numbers already handled in this call;
        ' Contains scans it linearly, and it lives across batches so each ring is checked at most
        ' once per call.
        Dim dictRingnummern As New List(Of String)
        Dim MoreToDo As Boolean = False

        ' Exclusion, a pending cancel and any DBMS other than SQL Server or PostgreSQL all return
        ' True, so a caller cannot tell a skip from finished work.
        If Me.Exclude_BatBase_Korrekturinformationen = True Then Return True

        If Me.CancelRequested = True Then Return True

        Select Case Me.DataBase.DBMS
            Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                ' ok
            Case Else
                Return True
        End Select

        ' Runs before the count, so lCheckCount sees the flags as this reset leaves them.
        DoWork_ResetFlagKorrekturDataValid()
        If (Me.IsShowProgress AndAlso (Me.Progress Is Nothing) = False) Then
            Me.Progress.AllowCancel = True
        End If

        ' The count uses the same filter as the batch query below: valid add-in 13 records with
        ' flag 0 and no lock row of entity 1 with ID_Locktype above 0; the optional where clause
        ' is pasted in unchanged inside parentheses.
        If Me.WhereClause_BatBase.Trim <> "" Then
            lCheckCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*",
                                                        "tblDaten INNER JOIN tblDatenZusatz ON tblDatenZusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                        "tblDatenZusatz.Flag_KorrekturDataValid=0 AND tblDatenZusatz.Flag_DataValid=1 AND tblDaten.ID_AddIn=" & 13 & " AND (" & Me.WhereClause_BatBase & ") AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                        Me.DataBase.CommandTimeOut,
                                                        Me.DataBase.OLEDBTransaction, True)
        Else
            lCheckCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*",
                                                        "tblDaten INNER JOIN tblDatenZusatz ON tblDatenZusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                        "tblDatenZusatz.Flag_KorrekturDataValid=0 AND tblDatenZusatz.Flag_DataValid=1 AND tblDaten.ID_AddIn=" & 13 & " AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                        Me.DataBase.CommandTimeOut,
                                                        Me.DataBase.OLEDBTransaction, True)
        End If

        ' With nothing pending there is no log entry and no progress set-up.
        If lCheckCount = 0 Then Return True

        Select Case lCheckCount
            Case 1
                RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: Start (1 Element zu bearbeiten)")
            Case Else
                ' Example: 5000 pending records with MaxItems 1000 log "5000 ... auf 1000
                ' Ringnummern begrenzt" and size progress to 1000; MaxItems 0 means no cap. The
                ' cap limits rings, while the count was of records.
                If Me.MaxItems_BatBase_Korrekturinformationen > 0 AndAlso lCheckCount > Me.MaxItems_BatBase_Korrekturinformationen Then
                    RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: Start (" & lCheckCount & " Elemente zu bearbeiten, auf " & Me.MaxItems_BatBase_Korrekturinformationen & " Ringnummern begrenzt)")
                    lCheckCount = Me.MaxItems_BatBase_Korrekturinformationen
                Else
                    RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: Start (" & lCheckCount & " Elemente zu bearbeiten)")
                End If
        End Select

        Me.SetProgressData("Korrektur-Informationen werden aktualisiert... Bitte warten...", 0, lCheckCount, 0)

        ' Created once and reused for every ring; oCheck keeps its notes across rings until a
        ' flush calls Reset.
        oBeob = New clsBatBaseBeobachtungen(_App)
        oCheck = New clsCheckBatBaseBeobachtung(_App)

        Do

            ' Exit Do only leaves the loop, so the closing log line still follows when some ring
            ' was handled.
            If Me.CancelRequested = True Then
                RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: Datenpflege abgebrochen (Benutzerabbruch)")
                Exit Do
            End If

            sSQL.Clear()
            sSQL.Append("SELECT ")
            ' The 1000-row cap is written as TOP for SQL Server, Access and Compact, ROWNUM for
            ' Oracle and LIMIT for MySQL; any other system gets no cap clause.
            Select Case Me.DataBase.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess, eDBMS.eSQLServerCompact
                    sSQL.Append("TOP (1000) ")
            End Select

            sSQL.Append("Ringnummer AS Ringnummer ")
            sSQL.Append("FROM tblDaten ")
            sSQL.Append("INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            ' The left join keeps records without a lock row, and the later test accepts
            ' ID_Locktype 0 or NULL, matching the NOT IN filter of the count.
            sSQL.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten = tblLockStatus.GUID_Item AND tblLockStatus.ID_Entity = 1 ")
            sSQL.Append("WHERE tblDatenZusatz.Flag_DataValid=1 AND tblDatenZusatz.Flag_KorrekturDataValid=0 AND ")

            If Me.WhereClause_BatBase.Trim <> "" Then
                sSQL.Append("(" & WhereClause_BatBase & ") AND ")
            End If

            sSQL.Append("tblDaten.ID_AddIn=" & 13 & " AND (ID_Locktype=0 OR ID_Locktype IS NULL)")

            Select Case Me.DataBase.DBMS
                Case eDBMS.eOracle
                    sSQL.Append(" AND ROWNUM < 1001")
                Case eDBMS.eMySQL
                    sSQL.Append(" LIMIT 1000")
            End Select

            dstR = Me.DataBase.GetDataset(sSQL.ToString)

            ' An empty batch means no pending record is left, so the method returns at once,
            ' without the closing log line.
            If dstR.Tables(0).Rows.Count = 0 Then Return True

            ' MoreToDo turns True only when this batch holds a ring number not yet handled in this
            ' call.
            MoreToDo = False

            For iRow As Integer = 0 To dstR.Tables(0).Rows.Count - 1

                rrow = dstR.Tables(0).Rows(iRow)

                ' Ring numbers are compared trimmed and upper-cased, so " ab12" and "AB12" count
                ' as one ring.
                sStatus = clsGlobalFunctions.NZ(rrow("Ringnummer"), "").ToString.Trim.ToUpper

                ' Several records share a ring and loading the ring covers them all, so later rows
                ' of the same ring are skipped and not counted in lCount.
                If dictRingnummern.Contains(sStatus) = True Then Continue For

                MoreToDo = True

                ' Loading by ring number brings the ringing record and its recoveries; the check
                ' adds their notes to oCheck.KorrekturData.
                oBeob.Load_Ringnummer(sStatus)

                oCheck.CheckBatBaseBeobachtungen(oBeob, False)

                dictRingnummern.Add(sStatus)

                ' Every record of the ring joins the pending group whether or not the checker made
                ' notes for it, so all of them lose their old notes and get the flag set.
                If oBeob.HasBeringung = True Then
                    If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
                    sbGUIDs.Append(clsGlobalFunctions.FormatGUID(oBeob.Beringung_GUID_Daten, Me.DataBase.OLEDBConnection, ",", True))
                End If

                For i As Integer = 0 To oBeob.Wiederfunde_Count - 1
                    If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
                    sbGUIDs.Append(clsGlobalFunctions.FormatGUID(oBeob.Wiederfund_GUID_Daten(i), Me.DataBase.OLEDBConnection, ",", True))
                Next

                ' Tools 
                If (Me.Progress Is Nothing) = False Then
                    ' A cancel click is confirmed by dialog; Yes returns at once, No clears the
                    ' click and work goes on.
                    If Me.Progress.IsCancelClicked = True Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: Datenpflege abgebrochen (Benutzerabbruch)")
                            Return True
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                    ' One step per distinct ring, matching the capped lCheckCount.
                    Me.Progress?.PerformStep()
                End If

                ' entweder diese Gruppe ist voll (größter Bucket erreicht) oder es ist der letzte Schritt...
                If Not (sbGUIDs.Length <= Me.DataBase.MaxQueryLength AndAlso
                    oCheck.KorrekturData.Count <= 200 AndAlso
                    sbGUIDs.Length <= 9000) OrElse
                    iRow = dstR.Tables(0).Rows.Count - 1 Then

                    ' GUIDs mit den erneuerten Daten updaten...
                    If sbGUIDs.Length > 0 Then
                        ' The group is written once the GUID list exceeds MaxQueryLength or 9000
                        ' characters, the notes exceed 200, or the batch's last row is reached;
                        ' limits are tested after a ring is added, so a group can overrun them by
                        ' one ring. Old notes of types 101 to 199 are deleted first so the insert
                        ' replaces them instead of adding to them.
                        DataBase.Execute("DELETE FROM tblKorrekturInformationen WHERE GUID_Daten IN (" & sbGUIDs.ToString & ") AND ID_KorrekturTyp BETWEEN 101 AND 199")
                    End If

                    ' sSQL is reused for the VALUES list; the batch query is rebuilt from scratch
                    ' at the top of the next pass.
                    sSQL.Clear()

                    For Each oTempKorr As clsKorrekturInformationenItem In oCheck.KorrekturData

                        ' Notes without a record GUID are dropped, as they cannot be tied to a
                        ' row.
                        If clsGlobalFunctions.GUID_Empty(oTempKorr.GUID_Daten) = True Then Continue For

                        If sSQL.Length > 0 Then sSQL.Append(",")
                        ' Each note gets a newly generated key, so reinserting notes for the same
                        ' record never collides with earlier rows.
                        sSQL.Append("(" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, Me.DataBase.OLEDBConnection, ",", True) & "," &
                        clsGlobalFunctions.FormatGUID(oTempKorr.GUID_Daten, Me.DataBase.OLEDBConnection, ",", True) & "," &
                        CInt(oTempKorr.ID_KorrekturTyp) & "," &
                        clsGlobalFunctions.FormatValue(oTempKorr.Bemerkung, True, True, "", eDBMS.eUnbekannt, False, False, False) & ")")
                    Next

                    If sSQL.Length > 0 Then
                        ' All notes of the group go into one multi-row INSERT.
                        Dim sInsertSQL As String = "INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen,GUID_Daten,ID_KorrekturTyp,Bemerkung) VALUES " & sSQL.ToString
                        DataBase.Execute(sInsertSQL)
                    End If

                    ' Reset follows the insert so notes already written are not carried into the
                    ' next group.
                    oCheck.Reset()

                    ' DataValid updaten
                    If sbGUIDs.Length > 0 Then
                        ' The flag is set last; it takes these records out of the pending filter,
                        ' so the next batch query returns other records.
                        DataBase.Execute("UPDATE tblDatenZusatz SET Flag_KorrekturDataValid=1 WHERE GUID_Daten IN (" & sbGUIDs.ToString & ")")
                    End If
                    sbGUIDs.Clear()
                End If

                ' lCount counts distinct rings, not rows; with MaxItems 1000 the method returns
                ' right after the thousandth ring.
                lCount += 1
                If Me.MaxItems_BatBase_Korrekturinformationen > 0 Then
                    If lCount >= Me.MaxItems_BatBase_Korrekturinformationen Then
                        RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: Datenpflege abgebrochen (Maximale Anzahl an Berechnungsdurchgängen erreicht)")
                        Return True
                    End If
                End If

            Next

            ' Picks up GUIDs gathered before a trailing run of duplicates, where Continue For
            ' skipped the last-row flush. With nothing pending, no statement is sent.
            Store_BatBase_KorrekturInformationen(oCheck, sbGUIDs)

            ' Records of a handled ring that were not among its loaded GUIDs keep flag 0 and
            ' reappear in each batch; once a batch holds only such rows nothing new is found and
            ' the loop ends.
            If MoreToDo = False Then Exit Do
            RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: In Bearbeitung (" & lCount & " Elemente bearbeitet)")

        Loop

        If lCount > 0 Then RaiseEvent LogAction("DoWork_BatBase_KorrekturInformationen: Fertiggestellt")

        Return bRet

    End Function

    '''<summary>
    ''' Aktualisierung der Korrektur-Informationen
    '''</summary>
    Private Function DoWork_BirdBase_KorrekturInformationen() As Boolean

        Dim bRet As Boolean = True
        Dim lCount As Integer = 0
        Dim sSQL As New StringBuilder, dstR As DataSet
        Dim oCheck As clsCheckBirdBaseBeobachtung
        Dim oBeob As clsBirdBaseBeobachtungen
        Dim sbGUIDs As New StringBuilder
        Dim rrow As DataRow
        Dim dictRingnummern As New List(Of String)
        Dim sZentrale As String, sRingserie As String, sRingnummer As String
        Dim MoreToDo As Boolean = False

        ' Same gates, flag reset and pending count as the BatBase method, but for add-in 14.
        If Me.Exclude_BirdBase_Korrekturinformationen = True Then Return True

        If Me.CancelRequested = True Then Return True

        Select Case Me.DataBase.DBMS
            Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                ' ok
            Case Else
                Return True
        End Select

        DoWork_ResetFlagKorrekturDataValid()

        If (Me.IsShowProgress And (Me.Progress Is Nothing) = False) Then Me.Progress.AllowCancel = True

        Dim lCheckCount As Integer

        If Me.WhereClause_BirdBase.Trim <> "" Then
            lCheckCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*",
                                                                        "tblDaten INNER JOIN tblDatenZusatz ON tblDatenZusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                                        "tblDatenZusatz.Flag_KorrekturDataValid=0 AND tblDatenZusatz.Flag_DataValid=1 AND tblDaten.ID_AddIn=" & 14 & " AND (" & Me.WhereClause_BirdBase & ") AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                                        Me.DataBase.CommandTimeOut,
                                                                        Me.DataBase.OLEDBTransaction, True)
        Else
            lCheckCount = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*",
                                                                        "tblDaten INNER JOIN tblDatenZusatz ON tblDatenZusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                                        "tblDatenZusatz.Flag_KorrekturDataValid=0 AND tblDatenZusatz.Flag_DataValid=1 AND tblDaten.ID_AddIn=" & 14 & " AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                                        Me.DataBase.CommandTimeOut,
                                                                        Me.DataBase.OLEDBTransaction, True)
        End If

        If lCheckCount = 0 Then Return True

        Select Case lCheckCount
            Case 1
                RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Start (1 Element zu bearbeiten)")
            Case Else
                ' As in the BatBase method, a positive MaxItems below the record count caps
                ' progress and work at MaxItems rings.
                If Me.MaxItems_BirdBase_Korrekturinformationen > 0 And lCheckCount > Me.MaxItems_BirdBase_Korrekturinformationen Then
                    RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Start (" & lCheckCount & " Elemente zu bearbeiten, auf " & Me.MaxItems_BirdBase_Korrekturinformationen & " Ringnummern begrenzt)")
                    lCheckCount = Me.MaxItems_BirdBase_Korrekturinformationen
                Else
                    RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Start (" & lCheckCount & " Elemente zu bearbeiten)")
                End If
        End Select

        Me.SetProgressData("Korrektur-Informationen werden aktualisiert... Bitte warten...", 0, lCheckCount, 0)

        ' Reused for every ring, so oCheck's notes pile up until the store method resets them.
        oBeob = New clsBirdBaseBeobachtungen(_App)
        oCheck = New clsCheckBirdBaseBeobachtung(_App)

        Do

            If Me.CancelRequested = True Then
                RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Datenpflege abgebrochen (Benutzerabbruch)")
                Exit Do
            End If

            sSQL.Clear()
            sSQL.Append("SELECT ")
            Select Case Me.DataBase.DBMS
                Case eDBMS.eSQLServer, eDBMS.eAccess, eDBMS.eSQLServerCompact
                    sSQL.Append("TOP (1000) ")
            End Select

            ' A ring is identified here by Zentrale, Ringserie and Ringnummer together, not by the
            ' number alone.
            sSQL.Append("Zentrale AS Zentrale, Ringserie AS Ringserie, Ringnummer AS Ringnummer ")
            sSQL.Append("FROM tblDaten ")
            sSQL.Append("INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            sSQL.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten = tblLockStatus.GUID_Item AND tblLockStatus.ID_Entity = 1 ")
            sSQL.Append("WHERE tblDatenZusatz.Flag_DataValid=1 AND tblDatenZusatz.Flag_KorrekturDataValid=0 AND ")

            If Me.WhereClause_BirdBase.Trim <> "" Then
                sSQL.Append("(" & WhereClause_BirdBase & ") AND ")
            End If

            sSQL.Append("tblDaten.ID_AddIn=" & 14 & " AND (ID_Locktype=0 OR ID_Locktype IS NULL)")

            Select Case Me.DataBase.DBMS
                Case eDBMS.eOracle
                    sSQL.Append(" AND ROWNUM < 1001")
                Case eDBMS.eMySQL
                    sSQL.Append(" LIMIT 1000")
            End Select

            dstR = Me.DataBase.GetDataset(sSQL.ToString)

            ' Unlike the BatBase method, an empty batch logs a closing line with the ring count
            ' before returning.
            If dstR.Tables(0).Rows.Count = 0 Then

                If lCount > 0 Then RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Datenpflege abgeschlossen (" & lCount & " Elemente bearbeitet)")

                Return True

            End If

            ' Logged at the start of each batch once some ring has been handled.
            If lCount > 0 Then RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: In Bearbeitung (" & lCount & " Elemente bearbeitet)")

            MoreToDo = False

            For iRow As Integer = 0 To dstR.Tables(0).Rows.Count - 1

                rrow = dstR.Tables(0).Rows(iRow)

                sZentrale = clsGlobalFunctions.NZ(rrow("Zentrale"), "").ToString.Trim.ToUpper
                sRingserie = clsGlobalFunctions.NZ(rrow("Ringserie"), "").ToString.Trim.ToUpper
                sRingnummer = clsGlobalFunctions.NZ(rrow("Ringnummer"), "").ToString.Trim.ToUpper

                ' The key joins the three trimmed, upper-cased parts with spaces: "abc", " x",
                ' "12" give "ABC X 12".
                Dim sStatus As String = sZentrale & " " & sRingserie & " " & sRingnummer
                If dictRingnummern.Contains(sStatus) = True Then Continue For

                MoreToDo = True

                ' The ring is set from the untrimmed raw values, while the duplicate test uses the
                ' normalised key.
                oBeob.SetNewRingnummer(CStr(clsGlobalFunctions.NZ(rrow("Zentrale"), "")), CStr(clsGlobalFunctions.NZ(rrow("Ringserie"), "")), CStr(clsGlobalFunctions.NZ(rrow("Ringnummer"), "")), False, "", False, False)

                oCheck.CheckBirdBaseBeobachtungen(oBeob, False)

                ' As in the BatBase method, every record of the ring is queued for note
                ' replacement and flagging.
                If oBeob.HasBeringung = True Then
                    If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
                    sbGUIDs.Append(clsGlobalFunctions.FormatGUID(oBeob.Beringung_GUID_Daten, Me.DataBase.OLEDBConnection, ",", True))
                End If

                For i As Integer = 0 To oBeob.Wiederfunde_Count - 1
                    If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
                    sbGUIDs.Append(clsGlobalFunctions.FormatGUID(oBeob.Wiederfund_GUID_Daten(i), Me.DataBase.OLEDBConnection, ",", True))
                Next

                ' Tools 
                If (Me.Progress Is Nothing) = False Then
                    If Me.Progress.IsCancelClicked = True Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Datenpflege abgebrochen (Benutzerabbruch)")
                            Return True
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                    Me.Progress?.PerformStep()
                End If

                ' entweder diese Gruppe ist voll (größter Bucket erreicht) oder es ist der letzte Schritt...
                If Not (sbGUIDs.Length <= Me.DataBase.MaxQueryLength AndAlso
                oCheck.KorrekturData.Count <= 200 AndAlso
                sbGUIDs.Length <= 9000) OrElse
                iRow = dstR.Tables(0).Rows.Count - 1 Then

                    ' The same size and last-row limits as in the BatBase method decide when a
                    ' group is written.
                    Store_BirdBase_KorrekturInformationen(oCheck, sbGUIDs)

                End If

                ' Counts distinct rings; reaching a positive MaxItems ends the method at once.
                lCount += 1
                If Me.MaxItems_BirdBase_Korrekturinformationen > 0 Then
                    If lCount >= Me.MaxItems_BirdBase_Korrekturinformationen Then
                        RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Datenpflege abgebrochen (Maximale Anzahl an Berechnungsdurchgängen erreicht)")
                        Return True
                    End If
                End If

                ' The key is recorded after the flush and the cap check, which makes no difference
                ' because the cap path has already returned.
                dictRingnummern.Add(sStatus)

            Next

            ' Writes whatever is still pending when trailing duplicate rows skipped the last-row
            ' flush; an empty group sends no statement.
            Store_BirdBase_KorrekturInformationen(oCheck, sbGUIDs)

            ' Leaving once a batch brings no new ring number keeps the loop from running forever.
            If MoreToDo = False Then Exit Do

        Loop

        ' Reached only through cancellation or a batch without new rings; the empty-batch path
        ' returned earlier.
        If lCount > 0 Then RaiseEvent LogAction("DoWork_BirdBase_KorrekturInformationen: Fertiggestellt")

        Return bRet

    End Function

    ''' <summary>
    ''' Writes one group for types 101 to 199: deletes, inserts the pending notes, flags the
    ''' records and clears both oCheck's notes and the caller's GUID builder.
    ''' </summary>
    Private Sub Store_BatBase_KorrekturInformationen(ByRef oCheck As clsCheckBatBaseBeobachtung, ByRef oSBGUIDs As StringBuilder)

        Dim sSQLInsert As New StringBuilder

        ' Without GUIDs the DELETE is skipped, since an empty IN list is not valid SQL.
        If oSBGUIDs.Length > 0 Then
            DataBase.Execute("DELETE FROM tblKorrekturInformationen WHERE GUID_Daten IN (" & oSBGUIDs.ToString() & ") AND ID_KorrekturTyp BETWEEN 101 AND 199")
        End If

        For Each oTempKorr As clsKorrekturInformationenItem In oCheck.KorrekturData

            ' Notes without a record GUID cannot be tied to a row and are left out.
            If clsGlobalFunctions.GUID_Empty(oTempKorr.GUID_Daten) = True Then Continue For

            If sSQLInsert.Length > 0 Then sSQLInsert.Append(",")
            ' A new key is generated per note, so rows written for the same record on earlier runs
            ' never collide.
            sSQLInsert.Append("(" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, DataBase.OLEDBConnection, ",", True) & "," &
                clsGlobalFunctions.FormatGUID(oTempKorr.GUID_Daten, DataBase.OLEDBConnection, ",", True) & "," &
                CInt(oTempKorr.ID_KorrekturTyp) & "," &
                clsGlobalFunctions.FormatValue(oTempKorr.Bemerkung, True, True, "", eDBMS.eUnbekannt, False, False, False) & ")")
        Next

        ' With no usable notes no INSERT is sent, but the records are still flagged below.
        If sSQLInsert.Length > 0 Then
            DataBase.Execute("INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen,GUID_Daten,ID_KorrekturTyp,Bemerkung) VALUES " & sSQLInsert.ToString)
        End If

        ' Clearing the checker here keeps written notes from being inserted again with the next
        ' group.
        oCheck.Reset()

        If oSBGUIDs.Length > 0 Then
            DataBase.Execute("UPDATE tblDatenZusatz SET Flag_KorrekturDataValid=1 WHERE GUID_Daten IN (" & oSBGUIDs.ToString() & ")")
        End If

        ' The builder is the caller's own object, so this empties the caller's pending list for
        ' the next group.
        oSBGUIDs.Clear()

    End Sub

    ''' <summary>
    ''' Writes one group like the BatBase store but replaces only notes of types 1 to 99; it serves
    ''' both the per-group flush and the call after each batch, where empty input sends nothing.
    ''' </summary>
    Private Sub Store_BirdBase_KorrekturInformationen(ByRef oCheck As clsCheckBirdBaseBeobachtung, ByRef oSBGUIDs As StringBuilder)

        Dim sSQLInsert As New StringBuilder

        Dim sSQL As String = ""

        ' GUIDs mit den erneuerten Daten updaten...
        If oSBGUIDs.Length > 0 Then

            ' Only types 1 to 99 are deleted, so notes of types 101 to 199 on the same records
            ' stay untouched.
            DataBase.Execute("DELETE FROM tblKorrekturInformationen WHERE GUID_Daten IN (" & oSBGUIDs.ToString() & ") AND ID_KorrekturTyp BETWEEN 1 AND 99")

        End If

        sSQLInsert.Clear()

        For Each oTempKorr As clsKorrekturInformationenItem In oCheck.KorrekturData

            ' Notes without a record GUID are skipped, as they cannot be tied to a row.
            If clsGlobalFunctions.GUID_Empty(oTempKorr.GUID_Daten) = True Then Continue For

            If sSQLInsert.Length > 0 Then sSQLInsert.Append(",")

            sSQLInsert.Append("(" & clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, DataBase.OLEDBConnection, ",", True) & "," &
                clsGlobalFunctions.FormatGUID(oTempKorr.GUID_Daten, DataBase.OLEDBConnection, ",", True) & "," &
                CInt(oTempKorr.ID_KorrekturTyp) & "," &
                clsGlobalFunctions.FormatValue(oTempKorr.Bemerkung, True, True, "", eDBMS.eUnbekannt, False, False, False) & ")")
        Next

        If sSQLInsert.Length > 0 Then
            sSQL = "INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen,GUID_Daten,ID_KorrekturTyp,Bemerkung) VALUES " & sSQLInsert.ToString
            ' All notes of the group go into one multi-row INSERT, each row with a newly generated
            ' key.
            DataBase.Execute(sSQL)

        End If

        ' The checker is cleared so its notes are not written again with the next group.
        oCheck.Reset()

        ' DataValid updaten
        If oSBGUIDs.Length > 0 Then

            ' Setting the flag last takes the group out of the pending filter, so the next batch
            ' query does not return these records.
            DataBase.Execute("UPDATE tblDatenZusatz SET Flag_KorrekturDataValid=1 WHERE GUID_Daten IN (" & oSBGUIDs.ToString() & ")")

        End If

        ' Clears the caller's builder through the shared object, leaving it empty for the next
        ' group.
        oSBGUIDs.Clear()

    End Sub

#End Region

End Class
