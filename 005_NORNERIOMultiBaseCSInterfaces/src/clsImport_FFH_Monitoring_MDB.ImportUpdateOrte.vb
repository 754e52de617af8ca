' Updates monitoring places (Orte) that already exist, using rows from a source Access database;
' ImportUpdateOrte_Arten reads the Arten reference table and ImportUpdateOrte_LRT the LRT
' reference table, and both otherwise follow the same path. For each ID the source row is fetched
' through _Cnn_Source, and the place GUID is looked up in tblGeometrie of the application
' database. A clsOrt is then loaded for that GUID, detail values and flags are copied onto it, and
' Store is called when it reports changes. Both functions use the class members _App, _Progress,
' _Cnn_Source and ImportStat, and they ask the user to confirm before any record is touched. IDs
' without a GUID are skipped, so neither function creates a place.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsImport_FFH_Monitoring_MDB

    ' *****************************************************************************
    ' Name: ImportUpdateOrte_Arten
    ' Zweck: Update eines FFH-Monitoring Orte (Untersuchungsfläche) anhand Ihrer ID
    ' Parameter: IDs_UpdateOrte = List(Of String); Liste mit den Ort-IDs, die aktualisiert werden sollen
    '
    ' Rückgabe: True, wenn Verarbeitung fehlerfrei durchgeführt wird, ansonsten False
    ' *****************************************************************************
    Private Function ImportUpdateOrte_Arten(IDs_UpdateOrte As List(Of String)) As Boolean
        ' Schnittstelle zu den aktualisierten Flächen

        Dim ProjektGUID As String = ""
        ' Holds the source rows for the current ID; it is refilled on every pass of the loop, and
        ' only its first row is read.
        Dim tblQuellprojekt As DataTable
        Dim strQuery As String = ""

        ' Loaded afresh for each ID from its place GUID, so no edits carry over from one place to
        ' the next.
        Dim cOrt As clsOrt

        Dim _Result As Windows.Forms.DialogResult

        ' Stays True unless the user confirms an abort during the loop; a Cancel in the opening
        ' dialog returns False directly instead.
        Dim _Ret As Boolean = True

        Dim blnUpdate As Boolean = False
        ' Reset for each ID; it collects the Boolean results of the Details.Add calls, is forced
        ' to True when Store runs, and decides whether the update is logged.
        Dim blnChanges As Boolean = False

        ' Replacement place ID; it is reassigned before each use, so a value left from an earlier
        ' place is never written.
        Dim strID_Ersatz As String = ""

        ' All three guards return True, so an empty list, missing edit rights or a non-development
        ' version count as success for the caller, and no dialog is shown.
        If IDs_UpdateOrte.Count = 0 Then
            Return True
        ElseIf _App.UserRights.AllowEditFFHOrte = False Then
            Return True
        ElseIf _App.Version.Entwicklung = False Then
            Return True
        Else
            ' The progress window is hidden so that it does not cover the question dialog; every
            ' exit below shows it again.
            If Not _Progress Is Nothing Then _Progress.Visible = False : Windows.Forms.Application.DoEvents()

            ' Only the wording differs: a single place gets the singular text, and any other count
            ' (e.g. 5) is inserted into the plural text.
            Select Case IDs_UpdateOrte.Count
                Case 1
                    _Result = Windows.Forms.MessageBox.Show("Möchten Sie die Daten für 1 Untersuchungsgebiet aktualisieren?" _
                                                            , _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel _
                                                            , Windows.Forms.MessageBoxIcon.Question)
                Case Else
                    _Result = Windows.Forms.MessageBox.Show("Möchten Sie die Daten für " & IDs_UpdateOrte.Count & " Untersuchungsgebiete aktualisieren?" _
                                                            , _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel _
                                                            , Windows.Forms.MessageBoxIcon.Question)

            End Select

            ' Yes has no case here and falls through to the update; No skips the update but
            ' reports success, and Cancel reports failure so the caller can stop.
            Select Case _Result
                Case Windows.Forms.DialogResult.No
                    If Not _Progress Is Nothing Then _Progress.Visible = True : Windows.Forms.Application.DoEvents()
                    Return True
                Case Windows.Forms.DialogResult.Cancel
                    If Not _Progress Is Nothing Then _Progress.Visible = True : Windows.Forms.Application.DoEvents()
                    Return False
            End Select

            ' The bar runs from 0 to the number of IDs in steps of 1; every ID that is not aborted
            ' calls PerformStep once, whether it is skipped or updated, so the bar ends full.
            If Not _Progress Is Nothing Then
                _Progress.Visible = True
                _Progress.InfoText = "Monitoring-Orte (Arten) werden aktualisiert... Bitte warten..."

                _Progress.MinValue = 0
                _Progress.MaxValue = IDs_UpdateOrte.Count
                _Progress.Value = 0
                _Progress.Increment = 1
                Windows.Forms.Application.DoEvents()
            End If

            ' IDs are handled one at a time; a place stored before an abort stays stored, because
            ' nothing here undoes earlier Store calls.
            For Each strID In IDs_UpdateOrte

                'Datensätze je Schicht selektieren und bearbeiten
                strQuery = "SELECT * FROM Referenz_Untersuchungsflaechen_Arten" _
                        & " WHERE ID='" & strID.Replace("'", "''") & "'"

                ' Single quotes in the ID are doubled above so the ID stays a single SQL string
                ' literal; e.g. O'1 becomes 'O''1'.
                tblQuellprojekt = _App.NetObjects.Access.GetDataSet(_Cnn_Source, strQuery).Tables(0)

                ' An ID with no source row is skipped without a log entry.
                If tblQuellprojekt.Rows.Count = 0 Then
                    ' Nicht vorhanden
                    If Not _Progress Is Nothing Then _Progress.PerformStep()
                    Continue For
                Else

                    'Projekt-GUID
                    ProjektGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "UPPER(ID_Ort_FFH_BfN)='" & strID.Trim.ToUpper.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString

                    ' The GUID was looked up by comparing upper-cased values on both sides, with
                    ' the ID also trimmed, so " ab1 " matches a stored AB1; an ID without a GUID
                    ' has no entry in tblGeometrie and is left alone here.
                    If GUID_Empty(ProjektGUID) Then
                        'Keine GUID, neuer Ort (Erst-Import)

                        ' nicht hinzugefügt

                        If Not _Progress Is Nothing Then _Progress.PerformStep()

                        Continue For
                    Else

                        ' verarbeiten
                        If Not _Progress Is Nothing AndAlso _Progress.IsCancelClicked Then

                            ' The cancel button is only checked for IDs that reach this point, so
                            ' a click is noticed at the next place that has a GUID; answering No
                            ' clears the flag, so the question is not repeated until the button is
                            ' pressed again.
                            If System.Windows.Forms.MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?" _
                                                                    , _Progress.Title, System.Windows.Forms.MessageBoxButtons.YesNo _
                                                                    , System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                ' Exit For skips the PerformStep for this ID, and the function
                                ' returns False after the loop.
                                _Ret = False
                                Exit For
                            Else
                                _Progress.IsCancelClicked = False
                            End If
                        End If

                        blnChanges = False

                        ' The changes below are made to this object and reach the database only
                        ' through Store.
                        cOrt = New clsOrt(_App, ProjektGUID)

                        With cOrt

                            'Ort ID_Ort_FFH_BfN
                            .ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(strID)

                            ' This detail is added for every processed place, whatever the source
                            ' columns hold; Or, unlike OrElse, evaluates both sides, so every
                            ' later Add still runs after blnChanges has become True.
                            blnChanges = blnChanges Or .Details.Add(42, 1)

                            ' The source is read with SELECT *, so each block checks that its
                            ' column exists and skips the value when it does not.
                            If tblQuellprojekt.Columns.Contains("Lagebeschreibung") = True Then
                                'Lagebeschreibung
                                If NZ(tblQuellprojekt.Rows(0).Item("Lagebeschreibung"), "") <> "" Then
                                    blnChanges = blnChanges Or .Details.Add(128, tblQuellprojekt.Rows(0).Item("Lagebeschreibung"))
                                End If
                            End If

                            ' The absolute value makes both 1 and -1 (the value Access stores for
                            ' True) count as set; 0 adds nothing, and nothing here removes an
                            ' existing entry.
                            If tblQuellprojekt.Columns.Contains("Erloschen") = True Then
                                'Erloschen
                                If Math.Abs(CInt(NZ(tblQuellprojekt.Rows(0).Item("Erloschen"), 0))) = 1 Then
                                    blnChanges = blnChanges Or .Details.Add(87, "1")
                                End If
                            End If

                            If tblQuellprojekt.Columns.Contains("ErloschenGrund") = True Then
                                'Erloschengrund
                                If NZ(tblQuellprojekt.Rows(0).Item("ErloschenGrund"), "") <> "" Then
                                    blnChanges = blnChanges Or .Details.Add(84, NZ(tblQuellprojekt.Rows(0).Item("ErloschenGrund"), ""))
                                End If
                            End If


                            ' Only the values 0 to 3 are copied to ID_LageFFHGebiet; any other
                            ' number leaves the loaded value as it was.
                            If tblQuellprojekt.Columns.Contains("Lage") = True Then
                                'Lage
                                Select Case CInt(NZ(tblQuellprojekt.Rows(0).Item("Lage"), 0))
                                    Case 0
                                        .ID_LageFFHGebiet = 0
                                    Case 1
                                        .ID_LageFFHGebiet = 1
                                    Case 2
                                        .ID_LageFFHGebiet = 2
                                    Case 3
                                        .ID_LageFFHGebiet = 3
                                End Select
                            End If


                            ' IsDate guards the CDate calls below, so a text that is not a date is
                            ' ignored instead of raising an error; the date is stored as text in
                            ' dd.MM.yyyy form, e.g. 15.03.2016.
                            If tblQuellprojekt.Columns.Contains("Verlustzeitpunkt") = True Then
                                'Verlustzeitpunkt
                                If IsDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")) Then

                                    blnChanges = blnChanges Or .Details.Add(86, CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).ToString("dd.MM.yyyy"))

                                    'Überprüfung, ob FFH-Monitoring-Zeiträume aktualisert werden müssen
                                    If CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2012 Then

                                        ' Years before 2012 clear flags 4 to 7, and each later
                                        ' branch starts one flag later; a year of 2030 or later
                                        ' clears none, and no flag is set back to True here.
                                        .Flag_FFHZeitraum_4 = False
                                        .Flag_FFHZeitraum_5 = False
                                        .Flag_FFHZeitraum_6 = False
                                        .Flag_FFHZeitraum_7 = False

                                    ElseIf CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2018 Then

                                        ' Reached for years 2012 to 2017; e.g. 2016 keeps flag 4
                                        ' and clears flags 5, 6 and 7.
                                        .Flag_FFHZeitraum_5 = False
                                        .Flag_FFHZeitraum_6 = False
                                        .Flag_FFHZeitraum_7 = False

                                    ElseIf CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2024 Then

                                        .Flag_FFHZeitraum_6 = False
                                        .Flag_FFHZeitraum_7 = False

                                    ElseIf CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2030 Then

                                        .Flag_FFHZeitraum_7 = False

                                    End If

                                End If

                            End If

                            ' The replacement ID goes through the same GetFFHIDOrtBfN conversion
                            ' as the place's own ID and is stored only if the result is not blank
                            ' after trimming.
                            If tblQuellprojekt.Columns.Contains("Ersatzfläche") = True Then
                                ' Ersatzfläche (OrtID)
                                If NZ(tblQuellprojekt.Rows(0).Item("Ersatzfläche"), "") <> "" Then
                                    strID_Ersatz = NZ(tblQuellprojekt.Rows(0).Item("Ersatzfläche"), "")
                                    strID_Ersatz = _App.NetObjects.Functions.GetFFHIDOrtBfN(strID_Ersatz)
                                    If strID_Ersatz.Trim <> "" Then
                                        blnChanges = blnChanges Or .Details.Add(85, strID_Ersatz.Trim)
                                    End If
                                End If

                            End If

                            ' Like the loss date, the replacement date is taken only if IsDate
                            ' accepts it, and it is stored as dd.MM.yyyy text.
                            If tblQuellprojekt.Columns.Contains("Ersatzzeitpunkt") = True Then
                                'Ersatzzeitpunkt
                                If IsDate(NZ(tblQuellprojekt.Rows(0).Item("Ersatzzeitpunkt"), "")) Then
                                    blnChanges = blnChanges Or .Details.Add(88, CDate(NZ(tblQuellprojekt.Rows(0).Item("Ersatzzeitpunkt"), "")).ToString("dd.MM.yyyy"))
                                End If
                            End If

                            ' Store is called only when the object reports changes; setting
                            ' blnChanges here means a stored place is logged even if no
                            ' Details.Add call returned True.
                            If .HasChanges = True Then
                                .Store()
                                blnChanges = True
                            End If

                            ' A place with no change is processed silently; only changed places
                            ' produce an information entry in ImportStat.
                            If blnChanges = True Then
                                ImportStat.AddInformation("FFH-Monitoring Ort aktualisiert; ID: " & strID)
                            End If


                        End With

                        ' Advances the bar for a processed place; skipped IDs step the bar in
                        ' their own branches above.
                        If Not _Progress Is Nothing Then _Progress.PerformStep()

                    End If


                End If

            Next

        End If

        ' True unless the user confirmed an abort in the loop.
        Return _Ret

    End Function

    ' *****************************************************************************
    ' Name: ImportUpdateOrte_LRT
    ' Zweck: Update eines FFH-LRT-Monitoring Orte (Untersuchungsfläche) anhand Ihrer ID
    ' Parameter: IDs_UpdateOrte = List(Of String); Liste mit den Ort-IDs, die aktualisiert werden sollen
    '
    ' Rückgabe: True, wenn Verarbeitung fehlerfrei durchgeführt wird, ansonsten False
    ' *****************************************************************************
    Private Function ImportUpdateOrte_LRT(IDs_UpdateOrte As List(Of String)) As Boolean
        ' Schnittstelle zu den aktualisierten Flächen

        Dim ProjektGUID As String = ""
        ' Filled for each ID from Referenz_Untersuchungsflaechen_LRT; only row 0 is used.
        Dim tblQuellprojekt As DataTable
        Dim strQuery As String = ""

        Dim cOrt As clsOrt

        Dim _Result As Windows.Forms.DialogResult

        ' Set to False only by a confirmed abort inside the loop.
        Dim _Ret As Boolean = True

        Dim blnUpdate As Boolean = False
        ' Cleared at the start of each processed place and used only to decide whether ImportStat
        ' gets an entry.
        Dim blnChanges As Boolean = False

        Dim strID_Ersatz As String = ""

        ' These are the same guards as in ImportUpdateOrte_Arten: they return True before any
        ' dialog, so the caller carries on as if the update had succeeded.
        If IDs_UpdateOrte.Count = 0 Then
            Return True
        ElseIf _App.UserRights.AllowEditFFHOrte = False Then
            Return True
        ElseIf _App.Version.Entwicklung = False Then
            Return True
        Else
            ' Hidden while the modal question is open and made visible again on every path out of
            ' this block.
            If Not _Progress Is Nothing Then _Progress.Visible = False : Windows.Forms.Application.DoEvents()

            Select Case IDs_UpdateOrte.Count
                Case 1
                    _Result = Windows.Forms.MessageBox.Show("Möchten Sie die Daten für 1 Untersuchungsgebiet aktualisieren?" _
                                                            , _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel _
                                                            , Windows.Forms.MessageBoxIcon.Question)
                Case Else
                    _Result = Windows.Forms.MessageBox.Show("Möchten Sie die Daten für " & IDs_UpdateOrte.Count & " Untersuchungsgebiete aktualisieren?" _
                                                            , _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel _
                                                            , Windows.Forms.MessageBoxIcon.Question)

            End Select

            ' Only No and Cancel leave here: No returns True and skips the LRT update, Cancel
            ' returns False, and Yes continues to the loop.
            Select Case _Result
                Case Windows.Forms.DialogResult.No
                    If Not _Progress Is Nothing Then _Progress.Visible = True : Windows.Forms.Application.DoEvents()
                    Return True
                Case Windows.Forms.DialogResult.Cancel
                    If Not _Progress Is Nothing Then _Progress.Visible = True : Windows.Forms.Application.DoEvents()
                    Return False
            End Select

            ' The maximum equals the ID count because each ID that is not aborted advances the bar
            ' exactly once.
            If Not _Progress Is Nothing Then
                _Progress.Visible = True
                _Progress.InfoText = "Monitoring-Orte (LRT) werden aktualisiert... Bitte warten..."

                _Progress.MinValue = 0
                _Progress.MaxValue = IDs_UpdateOrte.Count
                _Progress.Value = 0
                _Progress.Increment = 1
                Windows.Forms.Application.DoEvents()
            End If

            ' Takes the same steps for each ID as ImportUpdateOrte_Arten, but reads the LRT
            ' reference table of the source.
            For Each strID In IDs_UpdateOrte

                'Datensätze je Schicht selektieren und bearbeiten
                strQuery = "SELECT * FROM Referenz_Untersuchungsflaechen_LRT" _
                        & " WHERE ID='" & strID.Replace("'", "''") & "'"

                ' Only the first table of the returned DataSet is used.
                tblQuellprojekt = _App.NetObjects.Access.GetDataSet(_Cnn_Source, strQuery).Tables(0)

                ' An ID missing from the LRT source table is skipped and only advances the
                ' progress bar.
                If tblQuellprojekt.Rows.Count = 0 Then
                    ' Nicht vorhanden
                    If Not _Progress Is Nothing Then _Progress.PerformStep()
                    Continue For
                Else

                    'Projekt-GUID
                    ProjektGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "UPPER(ID_Ort_FFH_BfN)='" & strID.Trim.ToUpper.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString

                    ' An ID with no GUID in tblGeometrie (matched on the trimmed ID, ignoring
                    ' case) is skipped, not created.
                    If GUID_Empty(ProjektGUID) Then
                        'Keine GUID, neuer Ort (Erst-Import)

                        ' nicht hinzugefügt

                        If Not _Progress Is Nothing Then _Progress.PerformStep()

                        Continue For
                    Else

                        ' verarbeiten
                        If Not _Progress Is Nothing AndAlso _Progress.IsCancelClicked Then

                            ' If the user confirms, the loop ends without advancing the bar for
                            ' this ID and the function returns False; places stored before stay
                            ' stored.
                            If System.Windows.Forms.MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?" _
                                                                    , _Progress.Title, System.Windows.Forms.MessageBoxButtons.YesNo _
                                                                    , System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                _Ret = False
                                Exit For
                            Else
                                ' Resetting the flag lets processing continue and stops the
                                ' question from being asked again for each following ID.
                                _Progress.IsCancelClicked = False
                            End If
                        End If

                        blnChanges = False

                        ' The place is loaded by its GUID; its properties and details are changed
                        ' in memory and written only by Store below.
                        cOrt = New clsOrt(_App, ProjektGUID)

                        With cOrt

                            'Ort ID_Ort_FFH_BfN
                            .ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(strID)

                            ' This detail is added to every updated LRT place as well; the results
                            ' of all Add calls are combined with Or, which always evaluates both
                            ' operands.
                            blnChanges = blnChanges Or .Details.Add(42, 1)

                            If tblQuellprojekt.Columns.Contains("Lagebeschreibung") = True Then
                                'Lagebeschreibung
                                If NZ(tblQuellprojekt.Rows(0).Item("Lagebeschreibung"), "") <> "" Then
                                    blnChanges = blnChanges Or .Details.Add(128, tblQuellprojekt.Rows(0).Item("Lagebeschreibung"))
                                End If
                            End If

                            ' Both 1 and -1 count as set here; any other Erloschen value adds
                            ' nothing.
                            If tblQuellprojekt.Columns.Contains("Erloschen") = True Then
                                'Erloschen
                                If Math.Abs(CInt(NZ(tblQuellprojekt.Rows(0).Item("Erloschen"), 0))) = 1 Then
                                    blnChanges = blnChanges Or .Details.Add(87, "1")
                                End If
                            End If

                            If tblQuellprojekt.Columns.Contains("ErloschenGrund") = True Then
                                'Erloschengrund
                                If NZ(tblQuellprojekt.Rows(0).Item("ErloschenGrund"), "") <> "" Then
                                    blnChanges = blnChanges Or .Details.Add(84, NZ(tblQuellprojekt.Rows(0).Item("ErloschenGrund"), ""))
                                End If
                            End If


                            ' Lage values outside 0 to 3 leave ID_LageFFHGebiet unchanged.
                            If tblQuellprojekt.Columns.Contains("Lage") = True Then
                                'Lage
                                Select Case CInt(NZ(tblQuellprojekt.Rows(0).Item("Lage"), 0))
                                    Case 0
                                        .ID_LageFFHGebiet = 0
                                    Case 1
                                        .ID_LageFFHGebiet = 1
                                    Case 2
                                        .ID_LageFFHGebiet = 2
                                    Case 3
                                        .ID_LageFFHGebiet = 3
                                End Select
                            End If


                            If tblQuellprojekt.Columns.Contains("Verlustzeitpunkt") = True Then
                                'Verlustzeitpunkt
                                If IsDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")) Then

                                    blnChanges = blnChanges Or .Details.Add(86, CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).ToString("dd.MM.yyyy"))

                                    'Überprüfung, ob FFH-Monitoring-Zeiträume aktualisert werden müssen
                                    If CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2012 Then

                                        .Flag_FFHZeitraum_4 = False
                                        .Flag_FFHZeitraum_5 = False
                                        .Flag_FFHZeitraum_6 = False
                                        .Flag_FFHZeitraum_7 = False

                                    ElseIf CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2018 Then

                                        .Flag_FFHZeitraum_5 = False
                                        .Flag_FFHZeitraum_6 = False
                                        .Flag_FFHZeitraum_7 = False

                                    ElseIf CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2024 Then

                                        ' Reached for years 2018 to 2023; e.g. a loss date in 2020
                                        ' keeps flags 4 and 5 and clears flags 6 and 7.
                                        .Flag_FFHZeitraum_6 = False
                                        .Flag_FFHZeitraum_7 = False

                                    ElseIf CDate(NZ(tblQuellprojekt.Rows(0).Item("Verlustzeitpunkt"), "")).Year < 2030 Then

                                        ' Years 2024 to 2029 clear only flag 7.
                                        .Flag_FFHZeitraum_7 = False

                                    End If

                                End If

                            End If

                            ' The source value is converted by GetFFHIDOrtBfN before it is stored;
                            ' a blank result is not stored.
                            If tblQuellprojekt.Columns.Contains("Ersatzfläche") = True Then
                                ' Ersatzfläche (OrtID)
                                If NZ(tblQuellprojekt.Rows(0).Item("Ersatzfläche"), "") <> "" Then
                                    strID_Ersatz = NZ(tblQuellprojekt.Rows(0).Item("Ersatzfläche"), "")
                                    strID_Ersatz = _App.NetObjects.Functions.GetFFHIDOrtBfN(strID_Ersatz)
                                    If strID_Ersatz.Trim <> "" Then
                                        blnChanges = blnChanges Or .Details.Add(85, strID_Ersatz.Trim)
                                    End If
                                End If

                            End If

                            If tblQuellprojekt.Columns.Contains("Ersatzzeitpunkt") = True Then
                                'Ersatzzeitpunkt
                                If IsDate(NZ(tblQuellprojekt.Rows(0).Item("Ersatzzeitpunkt"), "")) Then
                                    blnChanges = blnChanges Or .Details.Add(88, CDate(NZ(tblQuellprojekt.Rows(0).Item("Ersatzzeitpunkt"), "")).ToString("dd.MM.yyyy"))
                                End If
                            End If

                            ' Store runs only when the object reports changes, and the place is
                            ' then marked as changed for logging.
                            If .HasChanges = True Then
                                .Store()
                                blnChanges = True
                            End If

                            If blnChanges = True Then
                                ' The log text is the same as in the Arten update, so entries from
                                ' both functions look alike.
                                ImportStat.AddInformation("FFH-Monitoring Ort aktualisiert; ID: " & strID)
                            End If


                        End With

                        ' Each processed LRT place advances the bar once.
                        If Not _Progress Is Nothing Then _Progress.PerformStep()

                    End If


                End If

            Next

        End If

        ' False only after a confirmed abort, because a Cancel in the opening dialog has already
        ' returned.
        Return _Ret

    End Function


End Class
