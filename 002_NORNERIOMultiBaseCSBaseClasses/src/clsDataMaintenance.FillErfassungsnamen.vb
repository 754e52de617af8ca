' Runs data-maintenance passes over the shared _DataSet and the open database connection. One pass
' re-stores source entries that clsDatenbankherkunftData holds in memory but tblDatenbankherkunft
' lacks, one fills empty Erfassungsname values in tblDaten in batches, and one only returns True.
' SQL text is chosen per DataBase.DBMS, all statements run on DataBase.OLEDBConnection inside
' DataBase.OLEDBTransaction, and every UPDATE here skips rows locked in tblLockStatus with
' ID_Entity=1 and ID_Locktype>0. Each pass wraps a failure in an exception with a German message
' and keeps the original as inner exception, while LogAction events and the Progress form report
' to the caller.
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Partial Public Class clsDataMaintenance

    ''' <summary>
    ''' Returns True without touching the database; its Finally block still calls CloseDataset, so
    ''' an open shared _DataSet is closed after it.
    ''' </summary>
    Private Function DoWork_Dateien() As Boolean

        Dim ArchivierteFilesGUID As New System.Text.StringBuilder
        Dim GefundeneDateien As New List(Of String)

        Try

            Return True

        Catch ex As Exception
            Throw New Exception("Die Datenpflege für Dateien war nicht erfolgreich.", ex)
        Finally
            CloseDataset()
        End Try

    End Function

    ''' <summary>
    ''' Compares the GUIDs stored in tblDatenbankherkunft with those clsDatenbankherkunftData holds
    ''' for each ID from ID_Datenbankherkunft_Min to ID_Datenbankherkunft_Max, then builds a
    ''' clsDatenbankherkunft for every GUID found only in memory and calls Store on it.
    ''' </summary>
    Private Function DoWork_Stammdaten_Datenbankherkunft() As Boolean

        Dim refGUID_Datenbankherkunft As New List(Of String)
        Dim refGUID_dbh_delete As New List(Of String)
        Dim dbh As clsDatenbankherkunft

        Dim dbh_id As Integer = 0

        Try

            RaiseEvent LogAction("DoWork_Stammdaten_Datenbankherkunft: Start")

            ' The GUIDs land in the shared _DataSet; CloseDataset in Finally releases it even when
            ' a later step throws.
            _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Datenbankherkunft FROM tblDatenbankherkunft",
                             DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction)

            ' Both sides of the later comparison pass through FormatGUID_Std, so Contains compares
            ' GUIDs written in one format; a NULL column first becomes an empty string through NZ.
            For Each Row As DataRow In _DataSet.Tables(0).Rows

                ' Liste der Datenbankherkünfte befüllen.
                refGUID_Datenbankherkunft.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(Row("GUID_Datenbankherkunft"), "").ToString))

            Next

            ' dbh_id serves here as loop counter and later holds the ID resolved from each GUID.
            ' IDs whose in-memory GUID is empty are skipped.
            For dbh_id = clsDatenbankherkunftData.ID_Datenbankherkunft_Min To clsDatenbankherkunftData.ID_Datenbankherkunft_Max

                ' GUID gefüllt?
                If clsDatenbankherkunftData.GUID_Datenbankherkunft(dbh_id) <> "" Then

                    ' Existiert die Datenbankherkunft mit dieser GUID in der DB noch?
                    If Not refGUID_Datenbankherkunft.Contains(clsGlobalFunctions.FormatGUID_Std(clsDatenbankherkunftData.GUID_Datenbankherkunft(dbh_id))) Then

                        ' Nein
                        refGUID_dbh_delete.Add(clsGlobalFunctions.FormatGUID_Std(clsDatenbankherkunftData.GUID_Datenbankherkunft(dbh_id)))

                    End If

                End If

            Next

            ' Each GUID present in memory but absent from the table is resolved back to its ID and
            ' handed to Store together with the database name from GetDBName.
            For Each strGUID As String In refGUID_dbh_delete

                ' Herkunft auflösen
                dbh_id = clsDatenbankherkunftData.ID_Datenbankherkunft(strGUID)

                ' Entries whose resolved ID is not positive are skipped without error.
                If dbh_id > 0 Then

                    dbh = New clsDatenbankherkunft(_App, strGUID, CInt(dbh_id))

                    With dbh
                        .Datenbankherkunft = clsDatenbankherkunftData.GetDBName(dbh_id)
                        .Store()
                    End With

                End If

            Next

            RaiseEvent LogAction("DoWork_Stammdaten_Datenbankherkunft: Fertiggestellt")

            Return True

        Catch ex As Exception
            Throw New Exception("Die Datenpflege für die Datenbankherkunft war nicht erfolgreich.", ex)
        Finally
            CloseDataset()
        End Try

    End Function

    ''' <summary>
    ''' Recomputes Erfassungsname in four ordered steps: clear four marker texts back to NULL, fill
    ''' empty names below ID_Art 9999991 from tblArten, fill empty names with ID_Art 9999991 to
    ''' 9999997 from the tblDetails value with ID_UF=3, then mark rows in that range that are still
    ''' NULL. Clearing must come first so the cleared rows are counted and refilled.
    ''' </summary>
    Private Function DoWork_FillErfassungsnamen() As Boolean

        Dim strSQL As New System.Text.StringBuilder
        Dim strCriteria As New System.Text.StringBuilder
        ' Anzahl holds in turn the open-row count and the rows changed by the last batch;
        ' AnzahlOld keeps the previous open count, and AnzahlTotal sums the batch changes for the
        ' final log line.
        Dim Anzahl As Integer = 0
        Dim AnzahlOld As Integer = 0
        Dim AnzahlTotal As Integer = 0

        Try

            Select Case DataBase.DBMS

                ' Oracle and PostgreSQL wrap both sides in UPPER, so a marker matches in any
                ' letter case; the other branch relies on the database's own LIKE comparison. The
                ' patterns hold no wildcards, so only the whole marker text matches. The first
                ' marker is cleared only where a tblDetails entry with ID_UF=3 exists, the other
                ' three everywhere.
                Case eDBMS.eOracle, eDBMS.ePostGreSQL

                    ' UF3
                    strSQL.Clear()
                    ' Date_Changed is written as a literal built by FormatDate for this
                    ' connection, not by a database clock function as in the batch statements
                    ' below.
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE UPPER(Erfassungsname) LIKE UPPER('- Nicht eingepflegte Art -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=3)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                    strSQL.Clear()
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE UPPER(Erfassungsname) LIKE UPPER('- Dummy-Art -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                    strSQL.Clear()
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE UPPER(Erfassungsname) LIKE UPPER('- Negativnachweis -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                    strSQL.Clear()
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE UPPER(Erfassungsname) LIKE UPPER('- Nicht Kartiert -') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                Case Else

                    strSQL.Clear()
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE Erfassungsname LIKE '- Nicht eingepflegte Art -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND GUID_Daten IN (SELECT GUID_Daten FROM tblDetails WHERE ID_UF=3)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                    strSQL.Clear()
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE Erfassungsname LIKE '- Dummy-Art -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                    strSQL.Clear()
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE Erfassungsname LIKE '- Negativnachweis -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                    strSQL.Clear()
                    strSQL.Append("UPDATE tblDaten SET Erfassungsname=NULL, Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                                  " WHERE Erfassungsname LIKE '- Nicht Kartiert -' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

            End Select

            ' strCriteria defines an open row: Erfassungsname NULL or empty, ID_Art present in
            ' tblArten and below 10000001, and not locked. It serves for the first count and for
            ' every recount in both loops. Oracle compares NVL against a blank because Oracle
            ' stores an empty string as NULL.
            strCriteria.Clear()
            Select Case DataBase.DBMS

                Case eDBMS.eOracle

                    strCriteria.Append("NVL(Erfassungsname,' ')=' ' AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                Case eDBMS.ePostGreSQL

                    strCriteria.Append("COALESCE(Erfassungsname,'')='' AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                Case eDBMS.eSQLServer

                    strCriteria.Append("ISNULL(Erfassungsname,'')='' AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                Case Else

                    strCriteria.Append("(Erfassungsname='' OR Erfassungsname IS NULL) AND ID_Art IN (SELECT ID_Art FROM tblArten) AND ID_Art < 10000001 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

            End Select

            Anzahl = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", strCriteria.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

            ' With no open row the method returns before logging Start; Finally still runs and
            ' logs the short Fertiggestellt line because AnzahlTotal is 0.
            If Anzahl = 0 Then

                ' Nichts zu tun 
                Return True

            End If

            RaiseEvent LogAction("DoWork_FillErfassungsnamen: Start")

            ' Progress is set up only after the count, so a run with nothing to fill shows no
            ' progress.
            SetProgressData("Fehlende Erfassungsnamen ergänzen... Bitte warten...", 0, Anzahl, 0)

            strSQL.Clear()
            Select Case DataBase.DBMS

                ' Each branch changes at most 5000 rows per execution through ROWNUM, LIMIT in the
                ' CTE or UPDATE TOP. The name is the scientific name and the author joined by one
                ' blank and trimmed, NULL parts counting as empty: 'Parus major' with author NULL
                ' gives 'Parus major', with author 'L.' it gives 'Parus major L.'.
                Case eDBMS.eOracle

                    ' Oracle reads both new values per row from a correlated subquery on tblArten.
                    strSQL.Append("UPDATE tblDaten d SET (d.Erfassungsname, d.Date_Changed) = ")
                    strSQL.Append("(SELECT TRIM(NVL(a.Art_wissenschaftlich, ' ') || ' ' || NVL(a.Autor, ' ')), SYSDATE FROM tblArten a WHERE a.ID_Art = d.ID_Art) ")
                    strSQL.Append("WHERE NVL(d.Erfassungsname, ' ') = ' ' AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND ROWNUM <= 5000")

                Case eDBMS.ePostGreSQL

                    ' PostgreSQL has no UPDATE with LIMIT, so the CTE first picks up to 5000
                    ' ID_Daten and the UPDATE joins tblArten again to read the values.
                    strSQL.Append("WITH cte AS (SELECT d.ID_Daten FROM tblDaten d JOIN tblArten a ON d.ID_Art = a.ID_Art WHERE COALESCE(Erfassungsname,'')='' AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) LIMIT 5000)")
                    strSQL.Append("UPDATE tblDaten d ")
                    strSQL.Append("SET Erfassungsname = TRIM(BOTH FROM (COALESCE(a.Art_wissenschaftlich, '') || ' ' || COALESCE(a.Autor, ''))), Date_Changed = NOW() ")
                    strSQL.Append("FROM tblArten a WHERE d.ID_Art = a.ID_Art AND d.ID_Daten IN (SELECT ID_Daten FROM cte)")

                Case eDBMS.eSQLServer

                    strSQL.Append("UPDATE TOP (5000) d SET d.Erfassungsname = RTRIM(LTRIM(ISNULL(a.Art_wissenschaftlich, '') + ' ' + ISNULL(a.Autor, ''))), d.Date_Changed=GETDATE() ")
                    strSQL.Append("FROM tblDaten AS d INNER JOIN tblArten AS a ON d.ID_Art = a.ID_Art ")
                    strSQL.Append("WHERE ISNULL(d.Erfassungsname,'')='' AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                Case Else ' eDBMS.eAccess, eDBMS.eAccess

                    ' Access has no UPDATE TOP, so one statement fills every row; the loop below
                    ' then ends on its next pass.
                    strSQL.Append("UPDATE tblDaten AS d INNER JOIN tblArten AS a ON d.ID_Art = a.ID_Art ")
                    strSQL.Append("SET d.Erfassungsname = TRIM(IIF(a.Art_wissenschaftlich IS NULL, '', a.Art_wissenschaftlich) & ' ' & IIF(a.Autor IS NULL, '', a.Autor)), d.Date_Changed=NOW() ")
                    strSQL.Append("WHERE (d.Erfassungsname IS NULL OR d.Erfassungsname='') AND d.ID_Art < 9999991 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

            End Select

            ' Batches repeat until a batch changes nothing, the recount finds no open row, or the
            ' recount equals the one before. The last stop ends the loop when open rows remain
            ' that this statement cannot fill, such as rows with an ID_Art from 9999991 to
            ' 10000000 that also exists in tblArten.
            Do
                Anzahl = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
                AnzahlTotal += Anzahl

                If Anzahl = 0 Then Exit Do

                Anzahl = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", strCriteria.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                If Anzahl = 0 Then Exit Do
                ' Example: recounts of 7000 and then 7000 again mean the last batch closed no
                ' counted row, so the loop stops.
                If Anzahl = AnzahlOld Then Exit Do

                AnzahlOld = Anzahl

                If Not Progress Is Nothing Then
                    ' Yes ends the method with True and leaves the batches already executed in
                    ' place; No clears the flag and the loop continues.
                    If Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Return True
                        Else
                            Progress.IsCancelClicked = False
                        End If
                    End If
                    ' Example: with MaxValue 12000 and 7000 rows still open, the bar stands at
                    ' 5000. DoEvents lets the form repaint and register a click on cancel between
                    ' batches.
                    Progress.Value = Progress.MaxValue - Anzahl
                    System.Windows.Forms.Application.DoEvents()
                End If

            Loop

            ' UF3
            strSQL.Clear()
            ' Same batching for ID_Art 9999991 to 9999997, but the name comes from the trimmed
            ' tblDetails value with ID_UF=3 instead of tblArten.
            Select Case DataBase.DBMS

                Case eDBMS.eOracle

                    strSQL.Append("UPDATE tblDaten d SET (d.Erfassungsname, d.Date_Changed) = ")
                    strSQL.Append("(SELECT TRIM(NVL(a.Wert, ' ')), SYSDATE FROM tblDetails a WHERE a.GUID_Daten = d.GUID_Daten AND a.ID_UF=3) ")
                    strSQL.Append("WHERE NVL(d.Erfassungsname, ' ') = ' ' AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND ROWNUM <= 5000")

                Case eDBMS.ePostGreSQL

                    strSQL.Append("WITH cte AS (SELECT d.ID_Daten FROM tblDaten d JOIN tblDetails a ON d.GUID_Daten = a.GUID_Daten AND a.ID_UF=3 WHERE COALESCE(Erfassungsname,'')='' AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) LIMIT 5000)")
                    strSQL.Append("UPDATE tblDaten d ")
                    strSQL.Append("SET Erfassungsname = TRIM(BOTH FROM (COALESCE(a.Wert, ''))), Date_Changed = NOW() ")
                    strSQL.Append("FROM tblDetails a WHERE d.GUID_Daten = a.GUID_Daten AND a.ID_UF=3 AND d.ID_Daten IN (SELECT ID_Daten FROM cte)")

                Case eDBMS.eSQLServer

                    strSQL.Append("UPDATE TOP (5000) d SET d.Erfassungsname = RTRIM(LTRIM(ISNULL(a.Wert, ''))), d.Date_Changed=GETDATE() ")
                    strSQL.Append("FROM tblDaten AS d INNER JOIN tblDetails AS a ON d.GUID_Daten = a.GUID_Daten AND a.ID_UF=3 ")
                    strSQL.Append("WHERE ISNULL(d.Erfassungsname,'')='' AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                Case Else ' eDBMS.eAccess, eDBMS.eAccess

                    ' Access tests ID_UF=3 in WHERE instead of the join condition, which selects
                    ' the same rows.
                    strSQL.Append("UPDATE tblDaten AS d INNER JOIN tblDetails AS a ON d.GUID_Daten = a.GUID_Daten ")
                    strSQL.Append("SET d.Erfassungsname = TRIM(IIF(a.Wert IS NULL, '', a.Wert)), d.Date_Changed=NOW() ")
                    strSQL.Append("WHERE a.ID_UF=3 AND (d.Erfassungsname IS NULL OR d.Erfassungsname='') AND d.ID_Art BETWEEN 9999991 AND 9999997 AND NOT d.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

            End Select

            ' AnzahlOld is not reset, so if the first recount here equals the last count of the
            ' loop above, this loop stops after one batch. The recount uses strCriteria, which
            ' counts rows in this ID range only when their ID_Art is in tblArten.
            Do
                Anzahl = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
                AnzahlTotal += Anzahl

                If Anzahl = 0 Then Exit Do

                Anzahl = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", strCriteria.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

                If Anzahl = 0 Then Exit Do
                If Anzahl = AnzahlOld Then Exit Do

                AnzahlOld = Anzahl

                If Not Progress Is Nothing Then
                    If Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Return True
                        Else
                            Progress.IsCancelClicked = False
                        End If
                    End If
                    Progress.Value = Progress.MaxValue - Anzahl
                    System.Windows.Forms.Application.DoEvents()
                End If

            Loop

            strSQL.Clear()
            ' Rows in this range that no detail value filled still hold NULL and get the marker
            ' back; only IS NULL is tested, so a row holding an empty string keeps it.
            strSQL.Append("UPDATE tblDaten SET Erfassungsname='- Nicht eingepflegte Art -', Date_Changed=" & clsGlobalFunctions.FormatDate(Now(), DataBase.OLEDBConnection, True) &
                          " WHERE Erfassungsname IS NULL AND ID_Art BETWEEN 9999991 AND 9999997 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

            Return True

        Catch ex As Exception
            Throw New Exception("Die Datenpflege für Erfassungsnamen war nicht erfolgreich.", ex)
        Finally
            ' Cancelling is switched off on every exit, whether by normal return, by cancel or by
            ' exception.
            If Not Progress Is Nothing Then
                Progress.AllowCancel = False
            End If
            ' The logged count sums the rows reported by all batch executions in both loops; the
            ' clearing and marker updates are not included.
            If AnzahlTotal > 0 Then
                RaiseEvent LogAction("DoWork_FillErfassungsnamen: Fertiggestellt: " & AnzahlTotal & " Elemente berechnet")
            Else
                RaiseEvent LogAction("DoWork_FillErfassungsnamen: Fertiggestellt")
            End If
        End Try

    End Function

End Class
