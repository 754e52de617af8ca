' Imports the grid's selected bird-data files into the database and keeps the buffered rows for
' the bulk inserts. DoImportFiles asks for confirmation when the files are in the faulty folder,
' totals their observations, clears Flag_LastImport on unlocked rows, and then passes each file to
' DoImportFile. It moves or cleans up each file according to DoImportFile's return code and shows
' a summary of the counts. CheckCheckSum compares an MD5 of the file's metadata with a sidecar
' .checksum file. DoImportMissingNestverweise fills _Bulk_tblNestverweise. The DoBulkImport
' functions send their buffered tables to BulkInsert in chunks of 1000 rows and then release the
' buffers.
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF

Partial Public Class ctlImportBirdBase
    Inherits UserControl

#Region "File Imports"
    ''' <summary>
    ''' Runs the whole import for the selected grid rows, on the UI thread, with DoEvents calls so
    ''' the progress panel can repaint. Only rows whose ID_ImportFileType is 2 or 3 are handled, and
    ''' every other row is skipped in both loops.
    ''' </summary>
    Public Sub DoImportFiles()
        Dim strDateipfad As String
        Dim strDateipfadChecksum As String
        ' intFiles counts the importable selected rows. intExists counts those whose file was
        ' found on disk, and the remaining counters split the found files by DoImportFile's
        ' result.
        Dim intFiles As Integer = 0
        Dim blnIsMaster As Boolean = False
        Dim sb As New System.Text.StringBuilder()
        Dim frmProgress As frmProgress = Nothing

        Dim intExists As Integer = 0
        Dim intImprted As Integer = 0
        Dim intErrorChecksum As Integer = 0
        Dim intErrorAlreadyImported As Integer = 0
        Dim intErrorOtherReason As Integer = 0
        Dim intNoDaten As Integer = 0
        Dim intAnzahlBeobachtungen As Integer = 0

        Try
            ' Confirmation is asked only in the faulty-checked folder mode. A single selected row
            ' gets the singular text, and any other count, zero included, gets the plural text.
            Select Case Me._FolderMode
                Case clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft
                    Select Case GridGroupingControl.Table.SelectedRecords.Count
                        Case 1
                            If MessageBox.Show("Die ausgewählte Datei enthält fehlerhafte Daten." & vbNewLine & vbNewLine & "Möchten Sie diese Datei trotzdem importieren?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                        Case Else
                            If MessageBox.Show("Die ausgewählten Dateien enthalten fehlerhafte Daten." & vbNewLine & vbNewLine & "Möchten Sie diese Dateien trotzdem importieren?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                    End Select
            End Select

            'AnzahlBeobachtungen ermitteln
            For Each GridGroupingRecord As Syncfusion.Grouping.SelectedRecord In GridGroupingControl.Table.SelectedRecords
                ' NZ turns a null type into 0, which matches no case, so such rows are left out of
                ' both the file count and the observation total.
                Select Case clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("ID_ImportFileType"), 0)
                    Case 2, 3
                        intFiles += 1
                        ' The observation total becomes the Maximum of ProgressMaster below. For
                        ' example, two files with 120 and 80 observations give a range of 0 to
                        ' 200.
                        intAnzahlBeobachtungen += clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("AnzahlBeobachtungen"), 0)
                End Select
            Next

            ' Exiting here still runs the Finally block, which hides the panel and resets
            ' _IsDoWork.
            If intFiles = 0 Then Exit Sub

            Me._IsDoWork = True

            ' Only SQL Server and PostgreSQL go on. Any other DBMS ends the import silently,
            ' before any data is touched.
            Select Case Me._App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    frmProgress = New frmProgress(False, Me._App.Version.AppTitle, 0, 100, 1)
                    With frmProgress
                        .Value = 0
                        .AllowCancel = False
                        ' This window is passed to the UpdateFieldValue call below. That call sets
                        ' Flag_LastImport from 1 to 0 in tblDaten, except on rows whose GUID_Daten
                        ' has a tblLockStatus entry with ID_Entity=1 and ID_Locktype>0.
                        .InfoText = "Der Importstatus wird zurückgesetzt... Bitte warten..."
                        .Show(Me._App.System.MainWindow)
                    End With
                Case Else
                    Exit Sub
            End Select


            'Setzt das Flag LastImport auf 0
            Me._App.NetObjects.Access.UpdateFieldValue(Me._App.Database.OLEDBConnection, "tblDaten", "Flag_LastImport",
                                                       "0",
                                                       "Flag_LastImport=1 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                       5000,
                                                       Me._App.Database.CommandTimeOut,
                                                       Me._App.Database.OLEDBTransaction,
                                                       frmProgress, True)

            ' Repeats the DBMS check from above, so frmProgress is known to be non-null when it is
            ' closed after the flag reset.
            Select Case Me._App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    frmProgress.CloseProgress()
                    frmProgress = Nothing
            End Select


            ' The overall bar counts observations across all files, while the second bar below
            ' keeps a fixed range of 0 to 100.
            With Me.ProgressMaster
                .Style = ProgressBarStyle.Continuous
                .Minimum = 0
                .Maximum = intAnzahlBeobachtungen
                .Value = 0
                .Step = 1
                .Refresh()
            End With

            With Me.Progress
                .Style = ProgressBarStyle.Continuous
                .Step = 1
                .Minimum = 0
                .Maximum = 100
                .Value = 0
                .Refresh()
            End With

            Me.cmdCancel.Enabled = True
            Me.lblStatus.Text = ""
            Me.PanelProgress.Visible = True
            ' Lets the panel and the reset bars paint before the long import loop blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            ' The mapping is cleared once before the first file, not between files.
            Me.Mapping.ClearMapping()

            'Dateien importieren
            For Each GridGroupingRecord As Syncfusion.Grouping.SelectedRecord In GridGroupingControl.Table.SelectedRecords
                Select Case clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("ID_ImportFileType"), 0)
                    Case 2, 3
                        ' Type 2 is imported with blnIsMaster False and type 3 with blnIsMaster
                        ' True.
                        If clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("ID_ImportFileType"), 0) = 2 Then blnIsMaster = False Else blnIsMaster = True

                        strDateipfad = CStr(clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("Dateipfad"), ""))
                        ' The sidecar lies in the same folder with the same base name and a
                        ' .checksum extension, so C:\in\a.csv gives C:\in\a.checksum.
                        ' CheckCheckSum builds the same path.
                        strDateipfadChecksum = Path.GetDirectoryName(strDateipfad) & "\" & Path.GetFileNameWithoutExtension(strDateipfad) & ".checksum"

                        'Check ob Datei vorhanden
                        If Not File.Exists(strDateipfad) Then
                            ' A file missing from disk is skipped and counted nowhere, so it does
                            ' not appear in the summary.
                            Continue For
                        End If

                        intExists += 1

                        ' The return codes mean: -4 no data to import, -3 already imported, -2
                        ' checksum mismatch, 1 imported. Any other value counts as another error.
                        Select Case DoImportFile(strDateipfad, blnIsMaster)
                            Case -4
                                intNoDaten += 1
                                ' For both -4 and 1, the sidecar is deleted and MoveFiles is
                                ' called from both the OK and the faulty folder to Importiert, so
                                ' the file ends up in Importiert whichever checked folder held it.
                                System.IO.File.Delete(strDateipfadChecksum)
                                MoveFiles(CStr(clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("Dateiname"), "")), clsEnums.eTypeBirdBaseStatus.Geprueft_OK, clsEnums.eTypeBirdBaseStatus.Importiert)
                                MoveFiles(CStr(clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("Dateiname"), "")), clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft, clsEnums.eTypeBirdBaseStatus.Importiert)

                            Case -3
                                intErrorAlreadyImported += 1

                            Case -2
                                intErrorChecksum += 1

                            Case 1
                                intImprted += 1
                                System.IO.File.Delete(strDateipfadChecksum)
                                MoveFiles(CStr(clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("Dateiname"), "")), clsEnums.eTypeBirdBaseStatus.Geprueft_OK, clsEnums.eTypeBirdBaseStatus.Importiert)
                                MoveFiles(CStr(clsGlobalFunctions.NZ(GridGroupingRecord.Record.GetData().Item("Dateiname"), "")), clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft, clsEnums.eTypeBirdBaseStatus.Importiert)

                            ' On -3, -2 or any other error, the file and its checksum stay where
                            ' they are.
                            Case Else
                                intErrorOtherReason += 1

                        End Select
                    Case Else
                        Continue For
                End Select
            Next

            ' The list is refreshed before the cancel check, so the grid shows the moved files
            ' even after a cancel.
            Me.PanelProgress.Visible = False
            System.Windows.Forms.Application.DoEvents()

            RefreshFilesList()

            ' A cancelled run ends without any summary message.
            If Me._IsCanceled = True Then
                Exit Sub
            End If

            ' Reaching this branch means none of the selected importable files existed on disk.
            If intExists = 0 Then
                sb.Append("Es konnte keine Datei importiert werden.")
            Else
                If intExists > 0 Then
                    ' The control reports OK as soon as one file was processed, even if every
                    ' processed file failed.
                    _DialogResult = System.Windows.Forms.DialogResult.OK
                End If

                Select Case intExists
                    Case 1
                        sb.Append("Es wurde 1 Datei verarbeitet." & vbNewLine & vbNewLine)
                    Case Else
                        sb.Append("Es wurden " & intExists & " Dateien verarbeitet." & vbNewLine & vbNewLine)
                End Select

                ' Each counter adds a line only when it is non-zero, with singular or plural
                ' wording. For example, 3 imported and 1 checksum error give two lines under the
                ' processed-count header.
                Select Case intImprted
                    Case 0
                    Case 1
                        sb.Append("1 Datei wurde importiert." & vbNewLine)
                    Case Else
                        sb.Append(intImprted & " Dateien wurden importiert." & vbNewLine)
                End Select

                Select Case intErrorAlreadyImported
                    Case 0
                    Case 1
                        sb.Append("1 Datei wurde nicht importiert (bereits importiert)." & vbNewLine)
                    Case Else
                        sb.Append(intErrorAlreadyImported & " Dateien wurden nicht importiert (bereits importiert)." & vbNewLine)
                End Select

                Select Case intErrorChecksum
                    Case 0
                    Case 1
                        sb.Append("1 Datei wurde nicht importiert (Prüfsumme fehlerhaft)." & vbNewLine)
                    Case Else
                        sb.Append(intErrorChecksum & " Dateien wurden nicht importiert (Prüfsumme fehlerhaft)." & vbNewLine)
                End Select

                Select Case intNoDaten
                    Case 0
                    Case 1
                        sb.Append("1 Datei wurde nicht importiert (keine zu importierenden Daten)." & vbNewLine)
                    Case Else
                        sb.Append(intNoDaten & " Dateien wurden nicht importiert (keine zu importierenden Daten)." & vbNewLine)
                End Select

                Select Case intErrorOtherReason
                    Case 0
                    Case 1
                        sb.Append("1 Datei wurde nicht importiert (anderer Fehler)." & vbNewLine)
                    Case Else
                        sb.Append(intErrorOtherReason & " Dateien wurden nicht importiert (andere Fehler)." & vbNewLine)
                End Select

            End If

            MessageBox.Show(sb.ToString, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' frmProgress is non-null only if the exception came while the reset window was still
            ' open. After that point it has already been closed and set to Nothing.
            If frmProgress IsNot Nothing Then
                frmProgress.CloseProgress()
                frmProgress = Nothing
            End If
            MessageBox.Show("Beim Import ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Runs on every exit path, including the early Exit Sub statements and the cancel
            ' exit.
            Me.PanelProgress.Visible = False
            Me._IsDoWork = False
        End Try
    End Sub

    ''' <summary>
    ''' Prüft ob die Datei importiert werden kann
    ''' </summary>
    Private Function CheckCheckSum(Dateipfad As String, Extension As String) As Boolean
        ' Returns True only when a non-empty stored checksum equals the freshly computed one. An
        ' empty or missing path, or a missing sidecar, gives False.
        Dim fi As IO.FileInfo
        Dim strCheckSumGespeichert As String = ""
        Dim strCheckSumBerechnet As String

        'Prüfen ob Datei existiert...
        If Dateipfad.Trim = "" Then
            Return False
        ElseIf File.Exists(Dateipfad) = False Then
            Return False
        End If

        'Checksumme aus Dateiinformationen berechnen
        fi = New IO.FileInfo(Dateipfad)
        ' The fingerprint is the last-write day and minute, the byte length and the given
        ' extension, joined by dashes. A 2048-byte file with Extension "csv" gives
        ' "<dd.MM.yyyy>-<HH:mm>-2048-csv" before hashing. Because of the minute resolution, a
        ' rewrite within the same minute that keeps the length produces the same hash.
        strCheckSumBerechnet = fi.LastWriteTime.ToString("dd.MM.yyyy") & "-" & fi.LastWriteTime.ToString("HH:mm") & "-" & fi.Length & "-" & Extension
        strCheckSumBerechnet = clsGlobalFunctions.MD5StringHash(strCheckSumBerechnet, False)

        'Prüfsumme eingelesen...
        If File.Exists(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".checksum") = True Then
            ' Without a sidecar the stored value stays empty, and the non-empty condition below
            ' then forces False.
            strCheckSumGespeichert = File.ReadAllText(Path.GetDirectoryName(Dateipfad) & "\" & Path.GetFileNameWithoutExtension(Dateipfad) & ".checksum")
        End If

        'Prüfung ob Prüfsumme unterschiedlich...
        If strCheckSumGespeichert = strCheckSumBerechnet And strCheckSumGespeichert <> "" Then
            'Vergleich OK
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Adds a tblNestverweise row, with GUID_Daten set to DBNull, for each ring-number key of
    ''' _ListNestverweiseData that is not in _ListDaten. Any exception returns False, and the rows
    ''' added before it stay in the buffer.
    ''' </summary>
    Private Function DoImportMissingNestverweise(GUID_Import As String) As Boolean
        Dim dr As DataRow

        Try

            For Each strRingnummer As String In Me._ListNestverweiseData.Keys
                If _ListDaten.Contains(strRingnummer) = True Then
                    Continue For
                End If

                dr = _Bulk_tblNestverweise.NewRow
                With dr
                    .Item("GUID_Verweis") = Guid.NewGuid.ToString
                    ' Parsing through New Guid normalises the text form, and it throws on a
                    ' malformed GUID_Nest, which ends the whole method with False.
                    .Item("GUID_Nest") = New Guid(Me._ListNestverweiseData(strRingnummer).GUID_Nest).ToString
                    .Item("GUID_Daten") = System.DBNull.Value
                    .Item("ID_Verweistyp") = Me._ListNestverweiseData(strRingnummer).ID_Verweistyp
                    .Item("Ringnummer") = Me._ListNestverweiseData(strRingnummer).Ringnummer.Trim.ToUpper
                    .Item("Ringserie") = Me._ListNestverweiseData(strRingnummer).Ringserie.Trim.ToUpper
                    .Item("Zentrale") = Me._ListNestverweiseData(strRingnummer).Zentrale.Trim.ToUpper
                    ' The display text is Zentrale, Ringserie and Ringnummer, each trimmed and
                    ' upper-cased and joined by single spaces. For example, " ab", "x " and "0123"
                    ' give "AB X 0123".
                    .Item("RingnummerText") = Me._ListNestverweiseData(strRingnummer).Zentrale.Trim.ToUpper & _
                                            " " & _
                                            Me._ListNestverweiseData(strRingnummer).Ringserie.Trim.ToUpper & _
                                            " " & _
                                            Me._ListNestverweiseData(strRingnummer).Ringnummer.Trim.ToUpper
                End With
                Me._Bulk_tblNestverweise.Rows.Add(dr)

            Next

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


#Region "DoBIulkimport"
    ''' <summary>
    ''' Sends _Bulk_tblDatenLog to BulkInsert in chunks of 1000 rows. The result is True only when
    ''' every chunk succeeds, and because And does not short-circuit, later chunks are still sent
    ''' after a failure. The buffer is disposed and set to Nothing afterwards, so it has to be
    ''' recreated before this method runs again.
    ''' </summary>
    Private Function DoBulkImport_DatenLog() As Boolean
        Dim TotalCount As Integer
        Dim Bulk_tblDatenLog As DataTable
        Dim blnTransaction As Boolean = True

        If Me._Bulk_tblDatenLog.Rows.Count = 0 Then
            Return True
        End If

        ' TotalCount is the index of the last chunk: floor(n/1000), minus one when n is an exact
        ' multiple. 2500 rows give 2 (chunks of 1000, 1000 and 500), and 2000 rows give 1.
        TotalCount = CInt(Math.Floor(Me._Bulk_tblDatenLog.Rows.Count / 1000))
        If Me._Bulk_tblDatenLog.Rows.Count = TotalCount * 1000 Then
            TotalCount = TotalCount - 1
        End If

        For i As Integer = 0 To TotalCount
            Bulk_tblDatenLog = Me._Bulk_tblDatenLog.Clone

            ' Chunk i takes rows i*1000 to i*1000+999. The TotalCount rule and the empty check
            ' above keep every chunk non-empty, which CopyToDataTable needs.
            Bulk_tblDatenLog = Me._Bulk_tblDatenLog.AsEnumerable.Skip(i * 1000).Take(1000).CopyToDataTable()
            blnTransaction = blnTransaction And BulkInsert("tblDatenLog", Bulk_tblDatenLog)
        Next
        ' Releases the buffer even when a chunk failed, so a retry cannot reuse these rows.
        Me._Bulk_tblDatenLog?.Dispose()
        Me._Bulk_tblDatenLog = Nothing
        Return blnTransaction
    End Function
    ''' <summary>
    ''' Same chunked flush as DoBulkImport_DatenLog, for the rows that DoImportMissingNestverweise
    ''' and the import add to _Bulk_tblNestverweise.
    ''' </summary>
    Private Function DoBulkImport_Nestverweise() As Boolean
        Dim TotalCount As Integer
        Dim Bulk_tblNestverweise As DataTable
        Dim blnTransaction As Boolean = True

        If Me._Bulk_tblNestverweise.Rows.Count = 0 Then
            Return True
        End If

        ' With 1000 rows, floor gives 1 and the exact-multiple rule lowers it to 0, so a single
        ' chunk is sent.
        TotalCount = CInt(Math.Floor(Me._Bulk_tblNestverweise.Rows.Count / 1000))
        If Me._Bulk_tblNestverweise.Rows.Count = TotalCount * 1000 Then
            TotalCount = TotalCount - 1
        End If

        For i As Integer = 0 To TotalCount
            Bulk_tblNestverweise = Me._Bulk_tblNestverweise.Clone

            Bulk_tblNestverweise = Me._Bulk_tblNestverweise.AsEnumerable.Skip(i * 1000).Take(1000).CopyToDataTable()
            blnTransaction = blnTransaction And BulkInsert("tblNestverweise", Bulk_tblNestverweise)
        Next
        Me._Bulk_tblNestverweise?.Dispose()
        Me._Bulk_tblNestverweise = Nothing
        Return blnTransaction
    End Function

    ''' <summary>
    ''' Same chunked flush and release for _Bulk_tblRingnummerAlias, written to tblRingnummerAlias.
    ''' </summary>
    Private Function DoBulkImport_RingnummerAlias() As Boolean
        Dim TotalCount As Integer
        Dim Bulk_tblRingnummerAlias As DataTable
        Dim blnTransaction As Boolean = True

        If Me._Bulk_tblRingnummerAlias.Rows.Count = 0 Then
            Return True
        End If

        TotalCount = CInt(Math.Floor(Me._Bulk_tblRingnummerAlias.Rows.Count / 1000))
        If Me._Bulk_tblRingnummerAlias.Rows.Count = TotalCount * 1000 Then
            TotalCount = TotalCount - 1
        End If

        For i As Integer = 0 To TotalCount
            Bulk_tblRingnummerAlias = Me._Bulk_tblRingnummerAlias.Clone

            ' Each chunk is copied into its own table, so BulkInsert never receives more than 1000
            ' rows at once.
            Bulk_tblRingnummerAlias = Me._Bulk_tblRingnummerAlias.AsEnumerable.Skip(i * 1000).Take(1000).CopyToDataTable()
            blnTransaction = blnTransaction And BulkInsert("tblRingnummerAlias", Bulk_tblRingnummerAlias)
        Next
        Me._Bulk_tblRingnummerAlias?.Dispose()
        Me._Bulk_tblRingnummerAlias = Nothing
        Return blnTransaction
    End Function
#End Region

#End Region

End Class
