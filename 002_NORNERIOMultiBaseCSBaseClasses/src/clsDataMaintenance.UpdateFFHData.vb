' Runs a maintenance pass over FFH monitoring ratings in the enabled years, covering species
' ratings (tblFFHBewertung) and habitat-type ratings (tblFFHLRTBewertung). A rating whose year
' lies outside the JahrVon/JahrBis range of its KBS row is first moved to the successor row linked
' through ID_KBS_Prev or ID_KBSLRT_Prev. Otherwise it is moved to another row of the same
' ID_Mapping whose range covers the year. Ratings that repeat another rating's key fields and
' values are then deleted. Every touched rating adds an ID-Ort-Jahr key to one dictionary, and
' after all six passes each key is re-evaluated once.
Imports NORNERIO.MultiBaseCS.Tables.Gebietskulisse
Imports NORNERIO.MultiBaseCS.Tables.FFHMonitoring
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Types
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Windows.Forms
Imports NORNERIO.Standard.Logging
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Windows.Components
Imports DevExpress.Utils.Frames
Imports Syncfusion.Windows.Forms.Grid
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Operation.Polygonize
Imports NORNERIO.Standard.Constraints
Imports System.Data.SqlServerCe
Imports System.Runtime.CompilerServices
Imports NORNERIO.MultiBaseCS.BaseClasses.clsStoredDataForMassenbewertung
Imports Syncfusion.CompoundFile.DocIO.XtractML
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDataMaintenance
Imports NORNERIO.MultiBaseCS.Tables.AG78

Partial Public Class clsDataMaintenance

#Region "Dateipflege"

#Region "FFH-Monitoring"

    ''' <summary>
    ''' Returns True when all passes finish or when the user confirms a cancel request, and False
    ''' only when the backup question is answered with No. Any exception is rethrown wrapped in a
    ''' German message. The six passes run in a fixed order: successor moves must happen before the
    ''' mapping search, so that the later passes only see ratings the successor chain could not
    ''' place.
    ''' </summary>
    Private Function DoWork_UpdateFFHData() As Boolean

        Dim sqlText As New Text.StringBuilder
        Dim rstALL As DataSet = Nothing
        Dim rstKBS As DataSet = Nothing
        Dim rst As DataSet = Nothing
        ' These working variables are reused by every pass and reassigned from each row. A value
        ' from an earlier row is never relied on, except ID_KBS_New and ID_KBSLRT_New, which are
        ' reset to 0 before each candidate search.
        Dim GUID_Bewertung As String, GUID_Ort As String, Jahr As Integer, ID_KBS As Integer, ID_Mapping As Integer, ID_DataType As Integer, ID_DataType_New As Integer, _
            ID_KBS_New As Integer, ID_KBSLRT As Integer, ID_KBSLRT_New As Integer

        Dim Val_String As String = ""
        ' Counts processed rows across all passes, so the DoEvents cadence continues from one pass
        ' into the next instead of restarting.
        Dim ActionCount As Integer = 0

        Dim recheckData As udtCheckFFHData
        Dim uniqueKey As String

        ' These counters only grow when Store returns True. Deletions in the duplicate passes do
        ' not add to them, so the summary message reports moves only.
        Dim UpdateCount_Art As Integer = 0
        Dim UpdateCount_LRT As Integer = 0

        Dim recheckData_Arten As Boolean = False

        ' Collects one entry per species or habitat type, place and year whose ratings changed.
        ' The re-evaluation at the end then runs once per combination, however many ratings of it
        ' were moved or deleted.
        Dim recheckDic As Dictionary(Of String, udtCheckFFHData)

        ' The backup question is asked at the start of the first pass that finds rows. Until then
        ' nothing has been modified, so answering No leaves the database untouched.
        Dim BackupChecked As Boolean = False

        recheckDic = New Dictionary(Of String, udtCheckFFHData)

        Try

            '********************************************************************************************************

            sqlText.Clear()
            ' Selects species ratings together with both their current KBS row and that row's
            ' successor, so each result row already carries the target ID_KBS_New.
            sqlText.Append("SELECT tblFFHBewertung.GUID_Bewertung AS GUID_Bewertung, tblFFHBewertung.Jahr AS Jahr, tblFFHBewertung.Wert AS Wert, tblFFHBewertung.Wert_Long AS Wert_Long, tblFFHBewertung.Wert_Double AS Wert_Double, tblFFHBewertung.Wert_String AS Wert_String, ")
            sqlText.Append("tblFFHKBS.ID_KBS AS ID_KBS, tblFFHKBS.ID_Mapping AS ID_Mapping, tblFFHKBS.JahrVon AS JahrVon, tblFFHKBS.JahrBis AS JahrBis, tblFFHKBS.ID_DataType AS ID_DataType, ")
            sqlText.Append("tblFFHKBSNew.ID_KBS AS ID_KBS_New, tblFFHKBSNew.ID_Mapping AS ID_Mapping_New, tblFFHKBSNew.JahrVon AS JahrVon_New, tblFFHKBSNew.JahrBis AS JahrBis_New, tblFFHKBSNew.ID_DataType AS ID_DataType_New ")
            sqlText.Append("FROM tblFFHBewertung ")
            ' Only non-deleted KBS rows of project 1 take part. The successor join below applies
            ' the same filters to the new row.
            sqlText.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS AND tblFFHKBS.Flag_Deleted=0 AND tblFFHKBS.ID_Projekt=1 ")
            ' Self-join on ID_KBS_Prev: a KBS row with several non-deleted successors yields one
            ' result row per successor for the same rating.
            sqlText.Append("INNER JOIN tblFFHKBS tblFFHKBSNew ON tblFFHKBS.ID_KBS = tblFFHKBSNew.ID_KBS_Prev AND tblFFHKBSNew.Flag_Deleted=0 AND tblFFHKBSNew.ID_Projekt=1 ")
            ' The rating year lies outside the old row's range, where NULL means open-ended.
            ' Example: Jahr 2015 with JahrVon 2016 is selected; Jahr 2015 with JahrVon NULL and
            ' JahrBis 2020 is not.
            sqlText.Append("WHERE ((Jahr < tblFFHKBS.JahrVon AND NOT tblFFHKBS.JahrVon IS NULL) OR (Jahr > tblFFHKBS.JahrBis AND NOT tblFFHKBS.JahrBis IS NULL)) ")
            ' The helper's result is inserted into an IN list, so it must produce a
            ' comma-separated SQL list of years. Years outside that list are never touched by this
            ' pass.
            sqlText.Append($"AND tblFFHBewertung.Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodEnabledJahreInSQL(_App)}) ")
            ' A rating only moves to a successor with the same data type, so existing values keep
            ' their meaning under the new KBS row.
            sqlText.Append("AND tblFFHKBS.ID_DataType = tblFFHKBSNew.ID_DataType AND tblFFHKBS.ID_Projekt=1 AND tblFFHKBSNew.ID_Projekt=1")

            rstALL = DataBase.GetDataset(sqlText.ToString)

            ' An empty result skips the pass entirely, including the backup question and the
            ' progress reset.
            If rstALL.Tables(0).Rows.Count > 0 Then

                If BackupChecked = False Then
                    If MessageBox.Show("Haben Sie eine Sicherung der Datenbank erstellt?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        BackupChecked = True
                    Else
                        rstALL.Dispose()
                        rstALL = Nothing
                        ' Flags the cancellation for the caller before returning False, so the
                        ' caller can tell a declined backup apart from a failed run.
                        Me._CancelRequested = True
                        Return False
                    End If
                End If

                ' Resets the progress bar to this pass's row count. Each later pass resets it
                ' again with its own count.
                SetProgressData("Alte FFH-Bewertungen (Arten) werden aktualisiert... Bitte warten...", 0, rstALL.Tables(0).Rows.Count, 0)

                For Each rst0 As DataRow In rstALL.Tables(0).Rows

                    GUID_Bewertung = NZ(rst0("GUID_Bewertung").ToString, "")
                    Jahr = NZ(rst0("Jahr"), 0)
                    ID_KBS = NZ(rst0("ID_KBS"), 0)
                    ID_KBS_New = NZ(rst0("ID_KBS_New"), 0)

                    ' When no progress object exists, the loop runs without any cancel check, step
                    ' or DoEvents call.
                    If Not IsNothing(Progress) Then
                        If Progress.IsCancelClicked = True Then
                            ' Bei "Ja" wird die DatenPflege komplett abgebrochen...
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' Confirming a cancel returns True at once. The recheck step and
                                ' the summary message are skipped, but the Finally block still
                                ' logs the counts reached so far.
                                Return True
                            Else
                                ' The flag is cleared so the same click does not ask again on the
                                ' next row.
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                        ActionCount = ActionCount + 1
                        ' The counter is reset at 11, so DoEvents runs once every 11 rows. This
                        ' keeps the UI responsive without pumping messages on every row.
                        If ActionCount > 10 Then
                            ActionCount = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    ' Rows with an empty GUID, a year of 0, or a KBS ID of 0 are skipped. These
                    ' values come from NZ defaults on NULL columns.
                    If GUID_Empty(GUID_Bewertung) Then Continue For
                    If Jahr = 0 Then Continue For
                    If ID_KBS = 0 Then Continue For

                    ' Loads the full rating by GUID, so that Store writes the rating back with
                    ' only its KBS reference changed.
                    Dim bewertung_Art_old As New clsFFHBewertung(Application, GUID_Bewertung)
                    bewertung_Art_old.ID_KBS = ID_KBS_New

                    ' A rating that fails to store is neither counted nor queued for
                    ' re-evaluation.
                    If bewertung_Art_old.Store Then
                        UpdateCount_Art += 1
                        ' The key has the form ID-Ort-Jahr, for example "12-<GUID_Ort>-2015".
                        ' Several moved ratings of the same species, place and year collapse into
                        ' one recheck entry, and the first one added is kept.
                        uniqueKey = bewertung_Art_old.ID_Art & "-" & bewertung_Art_old.GUID_Ort & "-" & bewertung_Art_old.Jahr
                        If recheckDic.ContainsKey(uniqueKey) = False Then
                            recheckData = New udtCheckFFHData
                            recheckData.Jahr = bewertung_Art_old.Jahr
                            recheckData.GUID_Ort = bewertung_Art_old.GUID_Ort
                            recheckData.ID_Art = bewertung_Art_old.ID_Art
                            recheckData.ID_LRT = 0
                            recheckDic.Add(uniqueKey, recheckData)
                        End If
                    End If

                Next

            End If

            '********************************************************************************************************

            sqlText.Clear()
            ' This is the habitat-type counterpart of the first pass. It links KBSLRT rows to
            ' their successor through ID_KBSLRT_Prev and moves the rating to ID_KBSLRT_New.
            sqlText.Append("SELECT tblFFHLRTBewertung.GUID_Bewertung AS GUID_Bewertung, tblFFHLRTBewertung.Jahr AS Jahr, tblFFHLRTBewertung.Wert AS Wert, tblFFHLRTBewertung.Wert_Long AS Wert_Long, tblFFHLRTBewertung.Wert_Double AS Wert_Double, tblFFHLRTBewertung.Wert_String AS Wert_String, ")
            sqlText.Append("tblFFHKBSLRT.ID_KBSLRT AS ID_KBSLRT, tblFFHKBSLRT.ID_Mapping AS ID_Mapping, tblFFHKBSLRT.JahrVon AS JahrVon, tblFFHKBSLRT.JahrBis AS JahrBis, tblFFHKBSLRT.ID_DataType AS ID_DataType, ")
            sqlText.Append("tblFFHKBSNew.ID_KBSLRT AS ID_KBSLRT_New, tblFFHKBSNew.ID_Mapping AS ID_Mapping_New, tblFFHKBSNew.JahrVon AS JahrVon_New, tblFFHKBSNew.JahrBis AS JahrBis_New, tblFFHKBSNew.ID_DataType AS ID_DataType_New ")
            sqlText.Append("FROM tblFFHLRTBewertung ")
            ' Unlike the species query, no ID_Projekt condition is applied to tblFFHKBSLRT here or
            ' in the successor join.
            sqlText.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT AND tblFFHKBSLRT.Flag_Deleted=0 ")
            sqlText.Append("INNER JOIN tblFFHKBSLRT tblFFHKBSNew ON tblFFHKBSLRT.ID_KBSLRT = tblFFHKBSNew.ID_KBSLRT_Prev AND tblFFHKBSNew.Flag_Deleted=0 ")
            sqlText.Append("WHERE ((Jahr < tblFFHKBSLRT.JahrVon AND NOT tblFFHKBSLRT.JahrVon IS NULL) OR (Jahr > tblFFHKBSLRT.JahrBis AND NOT tblFFHKBSLRT.JahrBis IS NULL)) ")
            sqlText.Append($"AND tblFFHLRTBewertung.Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodEnabledJahreInSQL(_App)}) ")
            sqlText.Append("AND tblFFHKBSLRT.ID_DataType = tblFFHKBSNew.ID_DataType")

            rstALL = DataBase.GetDataset(sqlText.ToString)

            If rstALL.Tables(0).Rows.Count > 0 Then

                If BackupChecked = False Then
                    If MessageBox.Show("Haben Sie eine Sicherung der Datenbank erstellt?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        BackupChecked = True
                    Else
                        rstALL.Dispose()
                        rstALL = Nothing
                        Me._CancelRequested = True
                        Return False
                    End If
                End If

                ' The progress bar is restarted for this pass, so the cancel check and stepping
                ' below work on a fresh count.
                SetProgressData("Alte FFH-Bewertungen (LRT) werden aktualisiert... Bitte warten...", 0, rstALL.Tables(0).Rows.Count, 0)

                For Each rst0 As DataRow In rstALL.Tables(0).Rows

                    GUID_Bewertung = NZ(rst0("GUID_Bewertung").ToString, "")
                    Jahr = NZ(rst0("Jahr"), 0)
                    ID_KBSLRT = NZ(rst0("ID_KBSLRT"), 0)
                    ID_KBSLRT_New = NZ(rst0("ID_KBSLRT_New"), 0)

                    If Not IsNothing(Progress) Then
                        If Progress.IsCancelClicked = True Then
                            ' Bei "Ja" wird die DatenPflege komplett abgebrochen...
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return True
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                        ActionCount = ActionCount + 1
                        If ActionCount > 10 Then
                            ActionCount = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    If GUID_Empty(GUID_Bewertung) Then Continue For
                    If Jahr = 0 Then Continue For
                    If ID_KBSLRT = 0 Then Continue For

                    ' Only the KBSLRT reference changes. Store writes the rating back under the
                    ' successor row.
                    Dim bewertung_LRT_old As New clsFFHLRTBewertung(Application, GUID_Bewertung)
                    bewertung_LRT_old.ID_KBSLRT = ID_KBSLRT_New

                    If bewertung_LRT_old.Store Then
                        UpdateCount_LRT += 1
                        ' LRT entries set ID_Art to 0 and ID_LRT to the habitat type. The final
                        ' loop relies on this to choose CheckFFHLRTBewertungen.
                        uniqueKey = bewertung_LRT_old.ID_LRT & "-" & bewertung_LRT_old.GUID_Ort & "-" & bewertung_LRT_old.Jahr
                        If recheckDic.ContainsKey(uniqueKey) = False Then
                            recheckData = New udtCheckFFHData
                            recheckData.Jahr = bewertung_LRT_old.Jahr
                            recheckData.GUID_Ort = bewertung_LRT_old.GUID_Ort
                            recheckData.ID_Art = 0
                            recheckData.ID_LRT = bewertung_LRT_old.ID_LRT
                            recheckDic.Add(uniqueKey, recheckData)
                        End If

                    End If

                Next

            End If

            '********************************************************************************************************

            sqlText.Clear()
            ' Finds species ratings still outside their KBS row's range, now regardless of
            ' successors or deleted flags. Only rows whose ID_Mapping has more than one KBS row in
            ' project 1 are kept, because only those can offer another row to move to.
            sqlText.Append("SELECT * FROM ( ")
            ' Anzahl counts all KBS rows of the mapping in project 1, including the rating's own
            ' row. A value of 2 therefore means exactly one alternative row exists.
            sqlText.Append("SELECT A.*, (SELECT COUNT(*) FROM tblFFHKBS WHERE ID_Projekt=1 AND A.ID_Mapping = tblFFHKBS.ID_Mapping) AS Anzahl FROM (")
            sqlText.Append("SELECT tblFFHBewertung.GUID_Bewertung, tblFFHBewertung.Jahr, tblFFHKBS.ID_KBS, tblFFHKBS.ID_Mapping, tblFFHKBS.ID_DataType FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            ' Same out-of-range condition as in the first pass. Ratings already moved there now
            ' lie inside their new row's range, provided the successor covers the year.
            sqlText.Append("WHERE ((Jahr < JahrVon AND NOT JahrVon IS NULL) OR (Jahr > JahrBis AND NOT JahrBis IS NULL))")
            sqlText.Append($"AND Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodEnabledJahreInSQL(_App)})")
            sqlText.Append(") A) B WHERE B.Anzahl > 1")

            rstALL = DataBase.GetDataset(sqlText.ToString)

            If rstALL.Tables(0).Rows.Count > 0 Then

                If BackupChecked = False Then
                    If MessageBox.Show("Haben Sie eine Sicherung der Datenbank erstellt?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        BackupChecked = True
                    Else
                        rstALL.Dispose()
                        rstALL = Nothing
                        Me._CancelRequested = True
                        Return False
                    End If
                End If

                SetProgressData("FFH-Bewertungen (Arten) werden aktualisiert... Bitte warten...", 0, rstALL.Tables(0).Rows.Count, 0)

                For Each rst0 As DataRow In rstALL.Tables(0).Rows

                    GUID_Bewertung = NZ(rst0("GUID_Bewertung").ToString, "")
                    Jahr = NZ(rst0("Jahr"), 0)
                    ID_KBS = NZ(rst0("ID_KBS"), 0)
                    ID_Mapping = NZ(rst0("ID_Mapping"), 0)
                    ID_DataType = NZ(rst0("ID_DataType"), 0)

                    If Not IsNothing(Progress) Then
                        If Progress.IsCancelClicked = True Then
                            ' Bei "Ja" wird die DatenPflege komplett abgebrochen...
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return True
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                        ActionCount = ActionCount + 1
                        If ActionCount > 10 Then
                            ActionCount = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    If GUID_Empty(GUID_Bewertung) Then Continue For
                    If Jahr = 0 Then Continue For
                    If ID_KBS = 0 Then Continue For

                    '*****************************************

                    ID_KBS_New = 0

                    ' For each rating, the other non-deleted KBS rows of the same mapping in
                    ' project 1 are loaded as candidates.
                    sqlText.Clear()
                    sqlText.Append("SELECT ID_KBS AS ID_KBS, JahrVon AS JahrVon, JahrBis AS JahrBis, ID_DataType AS ID_DataType ")
                    ' ID_Mapping and ID_KBS are integers read through NZ, so they are inserted
                    ' into the SQL text directly.
                    sqlText.Append($"FROM tblFFHKBS WHERE ID_Projekt=1 AND Flag_Deleted=0 AND ID_Mapping = {ID_Mapping} AND ID_KBS <> {ID_KBS}")
                    rstKBS = DataBase.GetDataset(sqlText.ToString)

                    ' Every candidate is tested in turn and ID_KBS_New is overwritten on each
                    ' match. When several candidates fit, the last row returned by the query wins.
                    For Each rst1 As DataRow In rstKBS.Tables(0).Rows
                        ' 33895
                        ' Es werden doppelte oder überlappende Bewertungen gelöscht 

                        'Das liegt vermutlich daran, dass es zwei oder mehr KBS-Mapping-Datensätze 
                        ' mit gleichem JahrVon oder JahrBis gibt, die ineinander oder aufeinander folgen, 
                        ' da der check so aussehen sollte:

                        'Sofern es dann nur ein KBS zum Jahr gibt, gilt die Bewertung als nicht betroffen:

                        '- Wenn Bewertung älter ist als JahrVon, ist das OK -> die Bewertung darf bestehen bleiben.
                        '- Außer JahrVon ist = NULL. Das würde bedeuten, dass das KBS vor jedem Datum existiert.
                        '- Wenn Bewertung jünger ist als JahrBis, ist das OK -> Bewertung intakt.

                        ' So liest sich hier die abfrage
                        ' "WHERE ((Jahr < JahrVon AND NOT JahrVon IS NULL) OR (Jahr > JahrBis AND NOT JahrBis IS NULL))")
                        ' also genau anders herum
                        '- Wenn Bewertung älter ist als JahrVon, ist das NICHT OK -> die Bewertung nicht bestehen bleiben.
                        '- Außer JahrVon ist = NULL. Wenn das so ist - executebarkeit prüfen dann weiter

                        If NZ(rst1("JahrVon"), 0) > 0 AndAlso
                            NZ(rst1("JahrVon"), 0) > Jahr Then
                            ' The candidate starts after the rating year, for example JahrVon 2016
                            ' with Jahr 2015. A NULL JahrVon becomes 0 and never causes a skip,
                            ' which leaves the start open.
                            Continue For
                        End If
                        '- Wenn Bewertung jünger ist als JahrBis, ist das NICHT OK -> Bewertung intakt.
                        '- Außer JahrBis ist = NULL. Wenn das so ist - executebarkeit prüfen dann weiter
                        If NZ(rst1("JahrBis"), 0) > 0 AndAlso
                            NZ(rst1("JahrBis"), 0) < Jahr Then
                            ' The candidate ended before the rating year, for example JahrBis 2014
                            ' with Jahr 2015. A candidate with JahrVon 2010 and JahrBis 2015
                            ' passes both checks for Jahr 2015, since both bounds are inclusive.
                            Continue For
                        End If

                        ID_DataType_New = NZ(rst1("ID_DataType"), 0)
                        ' Here the data types are compared with IsFFHDataTypeEqual, while the
                        ' first pass compares them with plain SQL equality.
                        If Not IsFFHDataTypeEqual(ID_DataType, ID_DataType_New) Then Continue For

                        ID_KBS_New = NZ(rst1("ID_KBS"), 0)

                    Next

                    ' If no candidate covered the year with a matching data type, the rating is
                    ' left unchanged and is not queued for recheck.
                    If ID_KBS_New = 0 Then Continue For

                    '*****************************************

                    Dim bewertung_Art_old As New clsFFHBewertung(Application, GUID_Bewertung)
                    ' The rating moves to the chosen KBS row before its value fields are merged,
                    ' and both changes are written by the single Store call below.
                    bewertung_Art_old.ID_KBS = ID_KBS_New
                    ' Wert_String is folded into Wert, so the text survives if the new KBS row
                    ' reads its value from Wert.
                    Val_String = bewertung_Art_old.Wert_String

                    If Not Val_String.Trim = "" Then
                        ' The comparison is case-insensitive and uses the trimmed text. For
                        ' example, with Wert "gut, MOOR" and Wert_String "Moor", Wert stays
                        ' unchanged.
                        If bewertung_Art_old.Wert.ToUpper.Contains(Val_String.Trim.ToUpper) = False Then
                            If Not bewertung_Art_old.Wert.Trim = "" Then
                                ' Otherwise the untrimmed Wert_String is appended on a new line.
                                ' For example, Wert "gut" with Wert_String "Moor" becomes "gut" +
                                ' CRLF + "Moor".
                                bewertung_Art_old.Wert &= vbCrLf & Val_String
                            Else
                                ' A blank Wert is replaced outright, so no leading line break
                                ' appears.
                                bewertung_Art_old.Wert = Val_String
                            End If
                        End If
                    End If

                    ' Store returning False leaves the rating uncounted and unqueued, just as in
                    ' the first pass.
                    If bewertung_Art_old.Store Then
                        UpdateCount_Art += 1
                        uniqueKey = bewertung_Art_old.ID_Art & "-" & bewertung_Art_old.GUID_Ort & "-" & bewertung_Art_old.Jahr
                        If recheckDic.ContainsKey(uniqueKey) = False Then
                            recheckData = New udtCheckFFHData
                            recheckData.Jahr = bewertung_Art_old.Jahr
                            recheckData.GUID_Ort = bewertung_Art_old.GUID_Ort
                            recheckData.ID_Art = bewertung_Art_old.ID_Art
                            recheckData.ID_LRT = 0
                            recheckDic.Add(uniqueKey, recheckData)
                        End If
                    End If

                Next

            End If

            '********************************************************************************************************

            sqlText.Clear()
            sqlText.Append("SELECT * FROM ( ")
            ' This is the habitat-type counterpart of the previous pass. Its Anzahl counts every
            ' tblFFHKBSLRT row of the mapping, with no project or deleted-flag condition.
            sqlText.Append("SELECT A.*, (SELECT COUNT(*) FROM tblFFHKBSLRT WHERE A.ID_Mapping = tblFFHKBSLRT.ID_Mapping) AS Anzahl FROM (")
            sqlText.Append("SELECT tblFFHLRTBewertung.GUID_Bewertung, tblFFHLRTBewertung.Jahr, tblFFHKBSLRT.ID_KBSLRT, tblFFHKBSLRT.ID_Mapping, tblFFHKBSLRT.ID_DataType FROM tblFFHLRTBewertung INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
            sqlText.Append("WHERE ((Jahr < JahrVon AND NOT JahrVon IS NULL) OR (Jahr > JahrBis AND NOT JahrBis IS NULL)) ")
            sqlText.Append($"AND Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodEnabledJahreInSQL(_App)})")
            sqlText.Append(") A) B WHERE B.Anzahl > 1")

            rstALL = DataBase.GetDataset(sqlText.ToString)

            If rstALL.Tables(0).Rows.Count > 0 Then

                If BackupChecked = False Then
                    If MessageBox.Show("Haben Sie eine Sicherung der Datenbank erstellt?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        BackupChecked = True
                    Else
                        rstALL.Dispose()
                        rstALL = Nothing
                        Me._CancelRequested = True
                        Return False
                    End If
                End If

                SetProgressData("FFH-Bewertungen (LRT) werden aktualisiert... Bitte warten...", 0, rstALL.Tables(0).Rows.Count, 0)

                For Each rst0 As DataRow In rstALL.Tables(0).Rows

                    GUID_Bewertung = NZ(rst0("GUID_Bewertung").ToString, "")
                    Jahr = NZ(rst0("Jahr"), 0)
                    ID_KBSLRT = NZ(rst0("ID_KBSLRT"), 0)
                    ID_Mapping = NZ(rst0("ID_Mapping"), 0)
                    ID_DataType = NZ(rst0("ID_DataType"), 0)

                    If Not IsNothing(Progress) Then
                        If Progress.IsCancelClicked = True Then
                            ' Bei "Ja" wird die DatenPflege komplett abgebrochen...
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return True
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                        ActionCount = ActionCount + 1
                        If ActionCount > 10 Then
                            ActionCount = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    If GUID_Empty(GUID_Bewertung) Then Continue For
                    If Jahr = 0 Then Continue For
                    If ID_KBSLRT = 0 Then Continue For

                    '*****************************************

                    ID_KBSLRT_New = 0

                    sqlText.Clear()
                    sqlText.Append("SELECT ID_KBSLRT AS ID_KBSLRT, JahrVon AS JahrVon, JahrBis AS JahrBis, ID_DataType AS ID_DataType ")
                    ' Candidates are the other non-deleted KBSLRT rows of the same mapping, with
                    ' no project condition.
                    sqlText.Append($"FROM tblFFHKBSLRT WHERE Flag_Deleted=0 AND ID_Mapping = {ID_Mapping} AND ID_KBSLRT <> {ID_KBSLRT}")
                    rstKBS = DataBase.GetDataset(sqlText.ToString)

                    ' As in the species pass, the last candidate whose range covers the year and
                    ' whose data type matches becomes ID_KBSLRT_New.
                    For Each rst1 As DataRow In rstKBS.Tables(0).Rows

                        ' Es werden doppelte oder überlappende Bewertungen gelöscht 

                        'Das liegt vermutlich daran, dass es zwei oder mehr KBS-Mapping-Datensätze
                        ' mit gleichem JahrVon oder JahrBis gibt, die ineinander oder aufeinander folgen, 
                        ' da der check so aussehen sollte:

                        'Sofern es dann nur ein KBS zum Jahr gibt, gilt die Bewertung als nicht betroffen:

                        '- Wenn Bewertung älter ist als JahrVon, ist das OK -> die Bewertung darf bestehen bleiben.
                        '- Außer JahrVon ist = NULL. Das würde bedeuten, dass das KBS vor jedem Datum existiert.
                        '- Wenn Bewertung jünger ist als JahrBis, ist das OK -> Bewertung intakt.

                        ' So liest sich hier die abfrage
                        ' "WHERE ((Jahr < JahrVon AND NOT JahrVon IS NULL) OR (Jahr > JahrBis AND NOT JahrBis IS NULL))")
                        ' also genau anders herum
                        '- Wenn Bewertung älter ist als JahrVon, ist das NICHT OK -> die Bewertung nicht bestehen bleiben.
                        '- Außer JahrVon ist = NULL. Wenn das so ist - executebarkeit prüfen dann weiter

                        If NZ(rst1("JahrVon"), 0) > 0 AndAlso
                            NZ(rst1("JahrVon"), 0) > Jahr Then
                            ' This skips a candidate that starts after the rating year. A NULL
                            ' JahrVon read as 0 leaves the start open.
                            Continue For
                        End If
                        '- Wenn Bewertung jünger ist als JahrBis, ist das NICHT OK 
                        ' -> Bewertung intakt. -> continue
                        '- Außer JahrBis ist = NULL. 
                        ' Wenn das NOT so ist => JahrBis > 0 - executebarkeit prüfen dann weiter

                        If NZ(rst1("JahrBis"), 0) > 0 AndAlso
                            NZ(rst1("JahrBis"), 0) < Jahr Then
                            ' This skips a candidate that ended before the rating year. A NULL
                            ' JahrBis read as 0 leaves the end open.
                            Continue For
                        End If

                        ID_DataType_New = NZ(rst1("ID_DataType"), 0)
                        If Not IsFFHDataTypeEqual(ID_DataType, ID_DataType_New) Then Continue For

                        ID_KBSLRT_New = NZ(rst1("ID_KBSLRT"), 0)

                    Next

                    ' Ratings without a fitting candidate keep their current KBSLRT row.
                    If ID_KBSLRT_New = 0 Then Continue For

                    '*****************************************

                    Dim bewertung_LRT_old As New clsFFHLRTBewertung(Application, GUID_Bewertung)
                    ' The habitat-type rating is re-pointed first, and the value merge below is
                    ' then saved together with it in one Store call.
                    bewertung_LRT_old.ID_KBSLRT = ID_KBSLRT_New
                    Val_String = bewertung_LRT_old.Wert_String

                    If Not Val_String.Trim = "" Then
                        ' The same merge rule as for species applies: Wert_String is only appended
                        ' when its trimmed text is not already contained in Wert, ignoring case.
                        If bewertung_LRT_old.Wert.ToUpper.Contains(Val_String.Trim.ToUpper) = False Then
                            If Not bewertung_LRT_old.Wert.Trim = "" Then
                                bewertung_LRT_old.Wert &= vbCrLf & Val_String
                            Else
                                bewertung_LRT_old.Wert = Val_String
                            End If
                        End If
                    End If

                    ' Only a successful Store is counted and queued for re-evaluation.
                    If bewertung_LRT_old.Store Then
                        UpdateCount_LRT += 1
                        uniqueKey = bewertung_LRT_old.ID_LRT & "-" & bewertung_LRT_old.GUID_Ort & "-" & bewertung_LRT_old.Jahr
                        If recheckDic.ContainsKey(uniqueKey) = False Then
                            recheckData = New udtCheckFFHData
                            recheckData.Jahr = bewertung_LRT_old.Jahr
                            recheckData.GUID_Ort = bewertung_LRT_old.GUID_Ort
                            recheckData.ID_Art = 0
                            recheckData.ID_LRT = bewertung_LRT_old.ID_LRT
                            recheckDic.Add(uniqueKey, recheckData)
                        End If
                    End If

                Next

            End If

            '********************************************************************************************************

            sqlText.Clear()
            sqlText.Append("SELECT * FROM ( ")
            ' Groups species ratings that share KBS row, year, place, Bewertung and
            ' Bewertung_Gutachterlich, and keeps groups with more than one member.
            ' MIN(GUID_Bewertung) picks one rating per group as the one to keep, and the other MIN
            ' columns equal the grouping values.
            sqlText.Append("SELECT MIN(GUID_Bewertung) AS GUID_Bewertung, MIN(ID_KBS) AS ID_KBS, MIN(Jahr) AS Jahr, MIN(GUID_Ort) AS GUID_Ort, COUNT(*) AS Anzahl FROM tblFFHBewertung ")
            sqlText.Append($"WHERE Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodEnabledJahreInSQL(_App)}) ")
            ' Grouping with SQL treats NULLs in Bewertung or Bewertung_Gutachterlich as equal. The
            ' follow-up query repeats this with explicit IS NULL checks.
            sqlText.Append("GROUP BY ID_KBS, Jahr, GUID_Ort, Bewertung, Bewertung_Gutachterlich) A ")
            sqlText.Append("WHERE A.Anzahl > 1")

            rstALL = DataBase.GetDataset(sqlText.ToString)

            If rstALL.Tables(0).Rows.Count > 0 Then

                If BackupChecked = False Then
                    If MessageBox.Show("Haben Sie eine Sicherung der Datenbank erstellt?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        BackupChecked = True
                    Else
                        rstALL.Dispose()
                        rstALL = Nothing
                        Me._CancelRequested = True
                        Return False
                    End If
                End If

                SetProgressData("Doppelte FFH-Bewertungen (Arten) werden geprüft... Bitte warten...", 0, rstALL.Tables(0).Rows.Count, 0)

                ' Each row describes one duplicate group. Its GUID_Bewertung is the rating to
                ' keep, and the other members are compared against it.
                For Each rst1 As DataRow In rstALL.Tables(0).Rows

                    Jahr = NZ(rst1("Jahr"), 0)
                    ID_KBS = NZ(rst1("ID_KBS"), 0)
                    GUID_Ort = NZ(rst1("GUID_Ort"), "").ToString
                    GUID_Bewertung = NZ(rst1("GUID_Bewertung"), "").ToString

                    If Not IsNothing(Progress) Then
                        If Progress.IsCancelClicked = True Then
                            ' Bei "Ja" wird die DatenPflege komplett abgebrochen...
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return True
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                        ActionCount = ActionCount + 1
                        If ActionCount > 10 Then
                            ActionCount = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    ' This pass checks GUID_Ort rather than GUID_Bewertung for emptiness, because
                    ' the place is part of the follow-up query.
                    If GUID_Empty(GUID_Ort) Then Continue For
                    If Jahr = 0 Then Continue For
                    If ID_KBS = 0 Then Continue For

                    '*****************************************

                    sqlText.Clear()
                    sqlText.Append("SELECT GUID_Bewertung FROM tblFFHBewertung WHERE ")
                    ' The follow-up query matches on ID_KBS, GUID_Ort, Jahr, Bewertung and
                    ' Bewertung_Gutachterlich of the kept rating and leaves out the kept rating.
                    ' Which rows are then deleted is decided by the field comparisons below.
                    sqlText.Append($"ID_KBS={ID_KBS} AND GUID_Ort={FormatGUID(GUID_Ort, DataBase.DBMS, ",", True)} AND Jahr={Jahr} AND NOT GUID_Bewertung={FormatGUID(GUID_Bewertung, DataBase.DBMS, ",", True)}")
                    sqlText.Append($" AND EXISTS (SELECT K.GUID_Bewertung FROM tblFFHBewertung K WHERE K.GUID_Bewertung={FormatGUID(GUID_Bewertung, DataBase.DBMS, ",", True)} AND (K.Bewertung = tblFFHBewertung.Bewertung OR (K.Bewertung IS NULL AND tblFFHBewertung.Bewertung IS NULL)) AND (K.Bewertung_Gutachterlich = tblFFHBewertung.Bewertung_Gutachterlich OR (K.Bewertung_Gutachterlich IS NULL AND tblFFHBewertung.Bewertung_Gutachterlich IS NULL)))")
                    rst = DataBase.GetDataset(sqlText.ToString)

                    ' The kept rating is loaded once per group and serves as the reference for
                    ' every candidate below.
                    Dim bewertung_Art0 As New clsFFHBewertung(Application, GUID_Bewertung)
                    For Each rst0 As DataRow In rst.Tables(0).Rows

                        Dim bewertung_Art1 As New clsFFHBewertung(Application, NZ(rst0("GUID_Bewertung"), "").ToString)

                        ' A candidate is deleted only if Wert, Wert_Long, Wert_Double, Wert_String
                        ' and the expert reasoning all match through Is_Equal. Any single
                        ' difference keeps both ratings.
                        If Not Is_Equal(bewertung_Art1.Wert, bewertung_Art0.Wert) Then Continue For
                        If Not Is_Equal(bewertung_Art1.Wert_Long, bewertung_Art0.Wert_Long) Then Continue For
                        If Not Is_Equal(bewertung_Art1.Wert_Double, bewertung_Art0.Wert_Double) Then Continue For
                        If Not Is_Equal(bewertung_Art1.Wert_String, bewertung_Art0.Wert_String) Then Continue For
                        If Not Is_Equal(bewertung_Art1.Gutachterlich_Begruendung, bewertung_Art0.Gutachterlich_Begruendung) Then Continue For

                        ' The return value of Delete is not checked, so a failed delete still
                        ' queues the combination for recheck.
                        bewertung_Art1.Delete()

                        ' The key is built from the kept rating, which shares place and year with
                        ' the deleted one. Repeated deletions in one group therefore add only one
                        ' entry.
                        uniqueKey = bewertung_Art0.ID_Art & "-" & bewertung_Art0.GUID_Ort & "-" & bewertung_Art0.Jahr
                        If recheckDic.ContainsKey(uniqueKey) = False Then
                            recheckData = New udtCheckFFHData

                            recheckData.Jahr = bewertung_Art0.Jahr
                            recheckData.GUID_Ort = bewertung_Art0.GUID_Ort
                            recheckData.ID_Art = bewertung_Art0.ID_Art
                            recheckData.ID_LRT = 0
                            recheckDic.Add(uniqueKey, recheckData)
                        End If

                    Next

                Next

            End If

            '********************************************************************************************************

            sqlText.Clear()
            sqlText.Append("SELECT * FROM ( ")
            ' This is the habitat-type counterpart of the species duplicate search, grouped by
            ' KBSLRT row, year, place and both rating fields.
            sqlText.Append("SELECT MIN(GUID_Bewertung) AS GUID_Bewertung, MIN(ID_KBSLRT) AS ID_KBSLRT, MIN(Jahr) AS Jahr, MIN(GUID_Ort) AS GUID_Ort, COUNT(*) AS Anzahl FROM tblFFHLRTBewertung ")
            sqlText.Append($"WHERE Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodEnabledJahreInSQL(_App)}) ")
            sqlText.Append("GROUP BY ID_KBSLRT, Jahr, GUID_Ort, Bewertung, Bewertung_Gutachterlich) A ")
            sqlText.Append("WHERE A.Anzahl > 1")

            rstALL = DataBase.GetDataset(sqlText.ToString)

            If rstALL.Tables(0).Rows.Count > 0 Then

                If BackupChecked = False Then
                    If MessageBox.Show("Haben Sie eine Sicherung der Datenbank erstellt?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        BackupChecked = True
                    Else
                        rstALL.Dispose()
                        rstALL = Nothing
                        Me._CancelRequested = True
                        Return False
                    End If
                End If

                ' The progress bar is restarted with the number of LRT duplicate groups.
                SetProgressData("Doppelte FFH-Bewertungen (LRT) werden geprüft... Bitte warten...", 0, rstALL.Tables(0).Rows.Count, 0)

                For Each rst1 As DataRow In rstALL.Tables(0).Rows

                    Jahr = NZ(rst1("Jahr"), 0)
                    ID_KBSLRT = NZ(rst1("ID_KBSLRT"), 0)
                    GUID_Ort = NZ(rst1("GUID_Ort"), "").ToString
                    GUID_Bewertung = NZ(rst1("GUID_Bewertung"), "").ToString

                    If Not IsNothing(Progress) Then
                        If Progress.IsCancelClicked = True Then
                            ' Bei "Ja" wird die DatenPflege komplett abgebrochen...
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return True
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                        ActionCount = ActionCount + 1
                        If ActionCount > 10 Then
                            ActionCount = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    ' Groups with an empty place, a year of 0 or a KBSLRT ID of 0 are skipped
                    ' before any query runs.
                    If GUID_Empty(GUID_Ort) Then Continue For
                    If Jahr = 0 Then Continue For
                    If ID_KBSLRT = 0 Then Continue For

                    '*****************************************

                    sqlText.Clear()
                    sqlText.Append("SELECT GUID_Bewertung FROM tblFFHLRTBewertung WHERE ")
                    ' The follow-up query uses the same construction as the species query: same
                    ' KBSLRT row, place and year, the kept rating excluded, and NULL-aware
                    ' equality on both rating fields through the EXISTS clause.
                    sqlText.Append($"ID_KBSLRT={ID_KBSLRT} AND GUID_Ort={FormatGUID(GUID_Ort, DataBase.DBMS, ",", True)} AND Jahr={Jahr} AND NOT GUID_Bewertung={FormatGUID(GUID_Bewertung, DataBase.DBMS, ",", True)}")
                    sqlText.Append($" AND EXISTS (SELECT K.GUID_Bewertung FROM tblFFHLRTBewertung K WHERE K.GUID_Bewertung={FormatGUID(GUID_Bewertung, DataBase.DBMS, ",", True)} AND (K.Bewertung = tblFFHLRTBewertung.Bewertung OR (K.Bewertung IS NULL AND tblFFHLRTBewertung.Bewertung IS NULL)) AND (K.Bewertung_Gutachterlich = tblFFHLRTBewertung.Bewertung_Gutachterlich OR (K.Bewertung_Gutachterlich IS NULL AND tblFFHLRTBewertung.Bewertung_Gutachterlich IS NULL)))")
                    rst = DataBase.GetDataset(sqlText.ToString)

                    ' The kept habitat-type rating is loaded once and compared with each
                    ' candidate.
                    Dim bewertung_LRT0 As New clsFFHLRTBewertung(Application, GUID_Bewertung)

                    For Each rst0 As DataRow In rst.Tables(0).Rows

                        Dim bewertung_LRT1 As New clsFFHLRTBewertung(Application, NZ(rst0("GUID_Bewertung"), "").ToString)

                        If Not Is_Equal(bewertung_LRT1.Wert, bewertung_LRT0.Wert) Then Continue For
                        If Not Is_Equal(bewertung_LRT1.Wert_Long, bewertung_LRT0.Wert_Long) Then Continue For
                        If Not Is_Equal(bewertung_LRT1.Wert_Double, bewertung_LRT0.Wert_Double) Then Continue For
                        If Not Is_Equal(bewertung_LRT1.Wert_String, bewertung_LRT0.Wert_String) Then Continue For
                        If Not Is_Equal(bewertung_LRT1.Gutachterlich_Begruendung, bewertung_LRT0.Gutachterlich_Begruendung) Then Continue For
                        ' Habitat-type ratings also need the same number of Mapping_Arten entries.
                        ' Only the counts are compared, not the entries themselves.
                        If bewertung_LRT0.Mapping_Arten.Count <> bewertung_LRT1.Mapping_Arten.Count Then Continue For

                        ' The matching duplicate is removed, while the kept rating itself is not
                        ' modified.
                        bewertung_LRT1.Delete()

                        uniqueKey = bewertung_LRT0.ID_LRT & "-" & bewertung_LRT0.GUID_Ort & "-" & bewertung_LRT0.Jahr
                        If recheckDic.ContainsKey(uniqueKey) = False Then
                            recheckData = New udtCheckFFHData

                            recheckData.Jahr = bewertung_LRT0.Jahr
                            recheckData.GUID_Ort = bewertung_LRT0.GUID_Ort
                            recheckData.ID_Art = 0
                            recheckData.ID_LRT = bewertung_LRT0.ID_LRT
                            recheckDic.Add(uniqueKey, recheckData)
                        End If

                    Next

                Next

            End If

            '********************************************************************************************************

            If recheckDic.Count > 0 Then

                ' Re-evaluation runs once per collected key, after all moves and deletions. This
                ' means each check sees the final state of every rating for that combination.
                SetProgressData("FFH-Bewertungen werden geprüft... Bitte warten...", 0, recheckDic.Count, 0)

                For Each entry As KeyValuePair(Of String, udtCheckFFHData) In recheckDic
                    ' A species ID takes precedence over a habitat-type ID. Entries with both IDs
                    ' at 0 are passed over without a check.
                    If entry.Value.ID_Art > 0 Then
                        ' Each check is called for the application's Bundesland, with True and 1
                        ' as the last arguments.
                        Application.NetObjects.Functions.CheckFFHBewertungen(Application, entry.Value.ID_Art, entry.Value.GUID_Ort, entry.Value.Jahr, Application.System.Bundesland, True, 1)
                    ElseIf entry.Value.ID_LRT > 0 Then
                        ' The habitat-type check receives the same Bundesland and flag, but has no
                        ' trailing numeric argument.
                        Application.NetObjects.Functions.CheckFFHLRTBewertungen(Application, entry.Value.ID_LRT, entry.Value.GUID_Ort, entry.Value.Jahr, Application.System.Bundesland, True)
                    End If
                    ' The cancel check comes after the work for the entry, so the current entry is
                    ' always finished before the user is asked.
                    If Not IsNothing(Progress) Then
                        If Progress.IsCancelClicked = True Then
                            ' Bei "Ja" wird die DatenPflege komplett abgebrochen...
                            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return True
                            Else
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        Progress?.PerformStep()
                        ActionCount = ActionCount + 1
                        If ActionCount > 10 Then
                            ActionCount = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                Next

            End If

            '********************************************************************************************************

            sqlText.Clear()

            ' The message only reports moved ratings. Singular and plural wording are chosen by
            ' count, for example 1 gives "Es wurde 1 Bewertung", while 3 gives "Es wurden 3
            ' Bewertungen".
            If UpdateCount_Art > 0 Then
                If UpdateCount_Art = 1 Then
                    sqlText.Append("Es wurde 1 Bewertung (Arten) aktualisiert.")
                Else
                    sqlText.Append("Es wurden " & UpdateCount_Art & " Bewertungen (Arten) aktualisiert.")
                End If
            End If

            If UpdateCount_LRT > 0 Then
                ' A line break separates the LRT line from the species line, and it is added only
                ' when a species line exists.
                If sqlText.Length > 0 Then sqlText.Append(vbCrLf)
                If UpdateCount_LRT = 1 Then
                    sqlText.Append("Es wurde 1 Bewertung (LRT) aktualisiert.")
                Else
                    sqlText.Append("Es wurden " & UpdateCount_LRT & " Bewertungen (LRT) aktualisiert.")
                End If
            End If

            ' No message appears when nothing was moved, even if duplicates were deleted.
            If sqlText.Length > 0 Then
                Application.ShowMsgBox_Info(sqlText.ToString)
            End If

            ' True is returned here after a full run. A user cancel earlier in the method also
            ' returns True.
            Return True

        Catch ex As Exception
            ' The original exception is kept as the inner exception, so its details stay available
            ' to callers and logs.
            Throw New Exception("Die Datenpflege zum Aktualisieren der FFH-Monitoring Bewertungen war nicht erfolgreich.", ex)
        Finally
            ' This runs on every exit path: success, cancel, declined backup or exception. It
            ' leaves the progress object with cancelling disabled.
            If Not Progress Is Nothing Then Progress.AllowCancel = False
            ' The log line includes the counts whenever any rating was moved. With no moves, only
            ' the plain completion text is logged.
            If UpdateCount_Art + UpdateCount_LRT > 0 Then
                RaiseEvent LogAction("DoWork_UpdateFFHData: Fertiggestellt: " & UpdateCount_Art & " Bewertungen (Arten) aktualisiert, " & UpdateCount_LRT & " Bewertungen (LRT) aktualisiert")
            Else
                RaiseEvent LogAction("DoWork_UpdateFFHData: Fertiggestellt")
            End If
        End Try

    End Function

#End Region ' FFH-Monitoring

#End Region ' Dateipflege

End Class
