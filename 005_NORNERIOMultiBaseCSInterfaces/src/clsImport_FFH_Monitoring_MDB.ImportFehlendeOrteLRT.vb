' Creates missing FFH monitoring places (Orte) for habitat-type (LRT) survey areas during the MDB
' import, after asking the user. The method confirms with the user, has them pick one target
' folder, and then reads each missing ID's row from the source table
' Referenz_Untersuchungsflaechen_LRT. It builds a clsOrt from that row's coordinates and details,
' and stores it under the chosen folder. It shares _Progress, _Cnn_Source, ImportStat and
' GUID_Import with the rest of the partial class, and hides the progress window while its own
' dialogs are shown.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication

Imports System.Text
Imports System.Data
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsImport_FFH_Monitoring_MDB


    ''' <summary>
    ''' Returns True when nothing needs doing, when the user lacks edit rights for FFH places, when
    ''' the user answers No, or when the loop finishes. Returns False on Cancel, when the folder
    ''' dialog is not confirmed, or when the user confirms an abort during the loop.
    ''' </summary>
    Private Function ImportFehlendeOrte_LRT(IDs_FehlendeOrte As List(Of String)) As Boolean
        Dim frmSelect As frmListSearch
        Dim dt As DataTable
        Dim sb As New StringBuilder
        Dim strGUIDOrdner As String = ""
        Dim objOrt As clsOrt
        Dim result As DialogResult
        Dim blnResult As Boolean = True
        Dim strErsatz As String = ""

        ' An empty list or missing rights end the method as a success, so the caller's import goes
        ' on without creating anything.
        If IDs_FehlendeOrte.Count = 0 Then
            Return True
        ElseIf Not _App.UserRights.AllowEditFFHOrte Then
            Return True
        Else
            ' The progress window is hidden so the message box is not covered by it; DoEvents lets
            ' the hide take effect before the modal dialog opens.
            If _Progress IsNot Nothing Then
                _Progress.Visible = False
                Global.System.Windows.Forms.Application.DoEvents()
            End If

            ' Only the wording changes with the count: singular text for exactly one ID, the count
            ' in plural text otherwise.
            If IDs_FehlendeOrte.Count = 1 Then
                result = MessageBox.Show("In der Ortsreferenz ist 1 Untersuchungsgebiet nicht vorhanden." & vbCrLf & "Möchten Sie dieses Untersuchungsgebiet neu anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("In der Ortsreferenz sind " & CStr(IDs_FehlendeOrte.Count) & " Untersuchungsgebiete nicht vorhanden." & vbCrLf & "Möchten Sie diese Untersuchungsgebiete neu anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If

            ' Yes falls through to the creation steps. No and Cancel both show the progress window
            ' again but return different results, so only Cancel signals the caller to stop.
            Select Case result
                Case DialogResult.No
                    If _Progress IsNot Nothing Then
                        _Progress.Visible = True
                        Global.System.Windows.Forms.Application.DoEvents()
                    End If
                    Return True
                Case DialogResult.Cancel
                    If _Progress IsNot Nothing Then
                        _Progress.Visible = True
                        Global.System.Windows.Forms.Application.DoEvents()
                    End If
                    Return False
            End Select

            ' The progress range is set to the number of IDs; each ID later advances it by one
            ' step, whether it was created, skipped or had no row.
            If _Progress IsNot Nothing Then
                _Progress.Visible = True
                _Progress.InfoText = "Fehlende Monitoring-Orte (LRT) werden angelegt... Bitte warten..."
                _Progress.MinValue = 0
                _Progress.MaxValue = IDs_FehlendeOrte.Count
                _Progress.Value = 0
                _Progress.Increment = 1
                Global.System.Windows.Forms.Application.DoEvents()
            End If

            ' All places are created under a single folder the user picks once; GUID_Ort is the
            ' value returned for the selected row.
            dt = _App.NetObjects.Functions.GetOrteFoldersDataTable(_App)
            frmSelect = New frmListSearch("", "")
            With frmSelect
                .Datatable = dt
                .IndexColumn = "GUID_Ort"
                .HeaderTitle = "Ordner für neu anzulegende FFH-Monitoring Orte auswählen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Ortsbezeichnung")
                .VisibleColumns.Add("Pfad")
                .MultiSelect = False
            End With

            ' Any result other than OK (for example closing the dialog) aborts with False before
            ' any place is created.
            If Not frmSelect.ShowDialog(Application.System.MainWindow) = DialogResult.OK Then
                frmSelect.Dispose()
                Return False
            Else
                strGUIDOrdner = CStr(frmSelect.SelectedValue)
                frmSelect.Dispose()

                For Each strID As String In IDs_FehlendeOrte
                    ' Single quotes in the ID are doubled so the ID fits inside the quoted SQL
                    ' literal. Only the first row of the result is used below.
                    dt = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Referenz_Untersuchungsflaechen_LRT WHERE ID='" & strID.Replace("'", "''") & "'", 0, False, Nothing, False, 0).Tables(0)
                    ' An ID with no reference row is skipped silently; the progress still advances
                    ' so the bar can reach its maximum.
                    If dt.Rows.Count = 0 Then
                        If _Progress IsNot Nothing Then _Progress.PerformStep()
                    Else
                        ' The cancel flag is checked once per ID that has a row. Answering No
                        ' resets the flag and carries on with the current ID; Yes leaves the loop
                        ' with False.
                        If _Progress IsNot Nothing AndAlso _Progress.IsCancelClicked Then
                            If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _Progress.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                blnResult = False
                                Exit For
                            End If
                            _Progress.IsCancelClicked = False
                        End If

                        ' Each ID gets a fresh clsOrt; the ID serves as both designation and
                        ' number. Timeframe flags 3 to 7 start as True and may be cleared further
                        ' down by Verlustzeitpunkt.
                        objOrt = New clsOrt(_App, "", False)
                        With objOrt
                            .Ortsbezeichnung = strID
                            .Nummer = strID
                            .ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(strID)
                            ' The LRT is looked up by the first four characters of the ID in
                            ' tblFFHLRT; NZ turns a missing match into 0, and that 0 is tested
                            ' below.
                            .ID_LRT_FFH_BfN = CInt(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_LRT", "tblFFHLRT", "CodeFFH = '" & strID.Substring(0, 4).Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0))
                            .Flag_FFHZeitraum_3 = True
                            .Flag_FFHZeitraum_4 = True
                            .Flag_FFHZeitraum_5 = True
                            .Flag_FFHZeitraum_6 = True
                            .Flag_FFHZeitraum_7 = True
                            .GUID_Import = GUID_Import

                            ' With no LRT match the place is neither stored nor placed in the
                            ' folder; only an information entry is logged, and the progress still
                            ' steps.
                            If .ID_LRT_FFH_BfN = 0 Then
                                ImportStat.AddInformation("Keine gültige LRT-Zuordnung vorhanden; ID: " & strID)
                            Else
                                ' Every source column is tested with Columns.Contains before it is
                                ' read, so reference tables that lack optional columns are still
                                ' accepted.
                                If dt.Columns.Contains("TK-25-Blattnummer") Then
                                    If clsGlobalFunctions.NZ(dt.Rows(0)("TK-25-Blattnummer"), "") <> "" Then
                                        objOrt.SetNewOrtTK25(CInt(dt.Rows(0)("TK-25-Blattnummer")), "")
                                    End If
                                End If

                                ' Coordinates are set if at least one of the two values is
                                ' non-zero; a null value counts as 0.
                                If dt.Columns.Contains("UTMRechtswert") AndAlso dt.Columns.Contains("UTMHochwert") Then
                                    If clsGlobalFunctions.NZ(dt.Rows(0)("UTMRechtswert"), 0) <> 0 Or clsGlobalFunctions.NZ(dt.Rows(0)("UTMHochwert"), 0) <> 0 Then
                                        objOrt.SetNewOrt(CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("UTMRechtswert"), 0)), CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("UTMHochwert"), 0)), 25832, Nothing)
                                    End If
                                End If

                                ' When both UTM and GK pairs are filled, both SetNewOrt calls run
                                ' and the GK call comes last.
                                If dt.Columns.Contains("GK-Rechtswert") AndAlso dt.Columns.Contains("GK-Hochwert") Then
                                    If clsGlobalFunctions.NZ(dt.Rows(0)("GK-Rechtswert"), 0) <> 0 Or clsGlobalFunctions.NZ(dt.Rows(0)("GK-Hochwert"), 0) <> 0 Then
                                        ' The reference system is chosen by the first digit of the
                                        ' GK easting. Example: 3512345 begins with "3", so 31467
                                        ' is passed. Any leading digit other than 2, 3 or 4 sets
                                        ' no GK coordinate.
                                        Select Case clsGlobalFunctions.NZ(dt.Rows(0)("GK-Rechtswert"), 0).ToString.Substring(0, 1)
                                            Case "2"
                                                objOrt.SetNewOrt(CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("GK-Rechtswert"), 0)), CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("GK-Hochwert"), 0)), 31466, Nothing)
                                            Case "3"
                                                objOrt.SetNewOrt(CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("GK-Rechtswert"), 0)), CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("GK-Hochwert"), 0)), 31467, Nothing)
                                            Case "4"
                                                objOrt.SetNewOrt(CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("GK-Rechtswert"), 0)), CDbl(clsGlobalFunctions.NZ(dt.Rows(0)("GK-Hochwert"), 0)), 31468, Nothing)
                                        End Select
                                    End If
                                End If

                                .Mapping_ID_Ortstyp_Add(12)
                                .GUID_Parent = strGUIDOrdner
                                .GUID_User = _App.User.GUID_User
                                ' Store runs once here, after the parent folder and user are set
                                ' and before any detail is added. A second Store at the end saves
                                ' the later changes.
                                .Store()

                                ' Detail 42 is always added with value "1"; the other details
                                ' depend on the row.
                                .Details.Add(42, CStr(1), 0)

                                If dt.Columns.Contains("Lagebeschreibung") Then
                                    If clsGlobalFunctions.NZ(dt.Rows(0)("Lagebeschreibung"), "") <> "" Then
                                        .Details.Add(128, CStr(dt.Rows(0)("Lagebeschreibung")), 0)
                                    End If
                                End If

                                If dt.Columns.Contains("Erloschen") Then
                                    ' Abs makes both 1 and -1 count as set, so a boolean column
                                    ' stored as -1 (true) adds detail 87.
                                    If Math.Abs(CInt(clsGlobalFunctions.NZ(dt.Rows(0)("Erloschen"), 0))) = 1 Then
                                        .Details.Add(87, "1", 0)
                                    End If
                                End If

                                If dt.Columns.Contains("ErloschenGrund") Then
                                    If clsGlobalFunctions.NZ(dt.Rows(0)("ErloschenGrund"), "") <> "" Then
                                        .Details.Add(84, CStr(clsGlobalFunctions.NZ(dt.Rows(0)("ErloschenGrund"), "")), 0)
                                    End If
                                End If

                                If dt.Columns.Contains("Lage") Then
                                    ' Values 0 to 3 are copied straight to ID_LageFFHGebiet; any
                                    ' other value leaves the property unchanged.
                                    Select Case CInt(clsGlobalFunctions.NZ(dt.Rows(0)("Lage"), 0))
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

                                ' The date is stored as text in dd.MM.yyyy form, and its year then
                                ' clears the timeframe flags that come after the loss.
                                If dt.Columns.Contains("Verlustzeitpunkt") Then
                                    If IsDate(clsGlobalFunctions.NZ(dt.Rows(0)("Verlustzeitpunkt"), "")) Then
                                        .Details.Add(86, CDate(clsGlobalFunctions.NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).ToString("dd.MM.yyyy"), 0)
                                        ' The thresholds are checked from the earliest, so only
                                        ' the first match applies. Example: 15.03.2015 is not
                                        ' before 2012 but is before 2018, so flags 5, 6 and 7
                                        ' become False while 3 and 4 stay True. A year of 2030 or
                                        ' later clears nothing.
                                        If CDate(clsGlobalFunctions.NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2012 Then
                                            .Flag_FFHZeitraum_4 = False
                                            .Flag_FFHZeitraum_5 = False
                                            .Flag_FFHZeitraum_6 = False
                                            .Flag_FFHZeitraum_7 = False
                                        ElseIf CDate(clsGlobalFunctions.NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2018 Then
                                            .Flag_FFHZeitraum_5 = False
                                            .Flag_FFHZeitraum_6 = False
                                            .Flag_FFHZeitraum_7 = False
                                        ElseIf CDate(clsGlobalFunctions.NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2024 Then
                                            .Flag_FFHZeitraum_6 = False
                                            .Flag_FFHZeitraum_7 = False
                                        ElseIf CDate(clsGlobalFunctions.NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2030 Then
                                            .Flag_FFHZeitraum_7 = False
                                        End If
                                    End If
                                End If

                                ' The replacement area ID is passed through the same
                                ' GetFFHIDOrtBfN conversion as the place's own ID; detail 85 is
                                ' added only if the result is not blank after trimming.
                                If dt.Columns.Contains("Ersatzfläche") Then
                                    If clsGlobalFunctions.NZ(dt.Rows(0)("Ersatzfläche"), "") <> "" Then
                                        strErsatz = CStr(clsGlobalFunctions.NZ(dt.Rows(0)("Ersatzfläche"), ""))
                                        strErsatz = _App.NetObjects.Functions.GetFFHIDOrtBfN(strErsatz)
                                        If strErsatz.Trim <> "" Then
                                            .Details.Add(85, strErsatz.Trim, 0)
                                        End If
                                    End If
                                End If

                                ' A value that IsDate rejects is skipped without a log entry.
                                If dt.Columns.Contains("Ersatzzeitpunkt") Then
                                    If IsDate(clsGlobalFunctions.NZ(dt.Rows(0)("Ersatzzeitpunkt"), "")) Then
                                        .Details.Add(88, CDate(clsGlobalFunctions.NZ(dt.Rows(0)("Ersatzzeitpunkt"), "")).ToString("dd.MM.yyyy"), 0)
                                    End If
                                End If

                                ' This second Store saves the flag changes and the LageFFHGebiet
                                ' value set after the first Store, and is followed by a success
                                ' entry in the import statistics.
                                .Store()
                                ImportStat.AddInformation("FFH-Monitoring Ort neu angelegt; ID: " & strID)
                            End If
                        End With

                        ' The step comes after both the created and the no-LRT paths, so each ID
                        ' with a row advances the bar exactly once.
                        If _Progress IsNot Nothing Then
                            _Progress.PerformStep()
                        End If
                    End If
                Next

                ' blnResult is False only if the user confirmed the abort inside the loop; places
                ' stored before that point stay stored.
                Return blnResult
            End If
        End If
    End Function

End Class
