' Creates the monitoring places (Orte) for species sites that the imported source database
' references but the place reference lacks. After confirming with the user and having them pick a
' parent folder, it re-reads each missing ID from the source table
' Referenz_Untersuchungsflaechen_Arten. It resolves the species and builds a clsOrt from that row:
' coordinates, details, location and monitoring-period flags. The shared _Progress window is
' hidden while dialogs are open and stepped once per ID. ImportStat collects a line for every
' created or skipped place.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Partial Public Class clsImport_FFH_Monitoring_MDB

#Region "Private Member-Variablen"
#End Region


#Region "Private Methoden"

    ''' <summary>
    ''' Returns False only when the user cancels (the first dialog, the folder picker, or the
    ''' confirmed progress cancel); returns True when nothing is to be done or the user declines, so
    ''' the caller can go on with the import.
    ''' </summary>
    Private Function ImportFehlendeOrte_Arten(ByVal IDs_FehlendeOrte As List(Of String)) As Boolean
        Dim XX As Boolean
        Dim strSQL As StringBuilder = New StringBuilder

        Dim Ort As clsOrt
        Dim Answer As DialogResult
        Dim Msg As String
        Dim [Continue] As Boolean = True
        Dim GUID_Parent As String

        ' No IDs, or no right to edit FFH places, means nothing to create, which still counts as
        ' success.
        If IDs_FehlendeOrte.Count = 0 Then Return True
        If _App.UserRights.AllowEditFFHOrte = False Then Return True

        ' The progress window is hidden so the message boxes that follow are not covered by it.
        If Not _Progress Is Nothing Then
            _Progress.Visible = False
            System.Windows.Forms.Application.DoEvents()
        End If

        Select Case IDs_FehlendeOrte.Count
            Case 1
                Answer = MessageBox.Show("In der Ortsreferenz ist 1 Untersuchungsgebiet nicht vorhanden." & vbCrLf _
                & "Möchten Sie dieses Untersuchungsgebiet neu anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case Else
                Answer = MessageBox.Show("In der Ortsreferenz sind " & IDs_FehlendeOrte.Count & " Untersuchungsgebiete nicht vorhanden." & vbCrLf _
                & "Möchten Sie diese Untersuchungsgebiete neu anlegen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        End Select
        ' Yes falls through to creation, No skips creation but lets the import go on, Cancel stops
        ' it; both exits first restore the progress window.
        Select Case Answer
            Case DialogResult.No
                If Not _Progress Is Nothing Then
                    _Progress.Visible = True
                    System.Windows.Forms.Application.DoEvents()
                End If
                Return True
            Case DialogResult.Cancel
                If Not _Progress Is Nothing Then
                    _Progress.Visible = True
                    System.Windows.Forms.Application.DoEvents()
                End If
                Return False
        End Select

        ' One step per ID is planned, and every path through the loop except the cancel exit calls
        ' PerformStep once.
        If Not _Progress Is Nothing Then

            _Progress.Visible = True
            _Progress.InfoText = "Fehlende Monitoring-Orte (Arten) werden angelegt... Bitte warten..."

            _Progress.MinValue = 0
            _Progress.MaxValue = IDs_FehlendeOrte.Count
            _Progress.Value = 0
            _Progress.Increment = 1
            System.Windows.Forms.Application.DoEvents()
        End If

        Dim dt As DataTable
        ' The user picks the folder under which all new places of this run are created; its
        ' GUID_Ort becomes GUID_Parent for each of them.
        dt = _App.NetObjects.Functions.GetOrteFoldersDataTable(_App)
        Dim frmLS As New frmListSearch("", "")
        With frmLS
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
        ' Closing the folder dialog without OK aborts like Cancel and disposes the form before
        ' returning.
        XX = (frmLS.ShowDialog(Application.System.MainWindow) = Windows.Forms.DialogResult.OK)
        If XX = False Then frmLS.Dispose() : Return False
        GUID_Parent = frmLS.SelectedValue
        frmLS.Dispose()


        ' Each ID is looked up again in the source table, with single quotes doubled for the SQL
        ' literal; only the first returned row is used later.
        For Each ID In IDs_FehlendeOrte
            'Nochmals prüfen ob vorhanden
            dt = _App.NetObjects.Access.GetDataSet(_Cnn_Source,
                                                           "SELECT * FROM Referenz_Untersuchungsflaechen_Arten WHERE ID='" & ID.Replace("'", "''") & "'").Tables(0)

            ' An ID with no source row is skipped but still counted on the progress bar.
            If dt.Rows.Count = 0 Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                Continue For
            End If

            ' A cancel click is honoured only after confirmation; answering No resets the flag and
            ' the current ID is processed normally.
            If Not _Progress Is Nothing AndAlso _Progress.IsCancelClicked Then
                Msg = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                XX = (MessageBox.Show(Msg, _Progress.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes)
                If XX = True Then
                    [Continue] = False
                    Exit For
                Else
                    _Progress.IsCancelClicked = False
                End If
            End If

            Ort = New clsOrt(_App)


            With Ort

                .Ortsbezeichnung = ID
                .Nummer = ID

                ' The BfN place ID is derived from the source ID by the shared helper, which is
                ' also used for the Ersatzfläche value further down.
                .ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(ID)

                'Art zuweisen
                .ID_Art_FFH_BfN = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArten", "BfN_Code = '" & ID.Substring(0, 13).Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0)

                ' The first 13 characters of the ID are the species code, so IDs shorter than 13
                ' characters make Substring throw. A code not found in tblArten is looked up once
                ' more in the ID mapping table for subsystem 12.
                If .ID_Art_FFH_BfN = 0 Then .ID_Art_FFH_BfN = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblArtenIDMapping", "ID_Art_SubSystem = '" & ID.Substring(0, 13).Replace("'", "''") & "' AND ID_SubSystem=12", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0)

                ' Without a species the Ort is never stored; the ID is only logged and counted.
                If .ID_Art_FFH_BfN = 0 Then
                    ImportStat.AddInformation("Keine gültige Artenzuordnung vorhanden; ID: " & ID)
                    If Not _Progress Is Nothing Then _Progress.PerformStep()
                    Continue For
                End If


                'Default FFH-Zeiträume
                .Flag_FFHZeitraum_3 = True
                ' All periods 3 to 7 start as relevant and are narrowed below when a loss date
                ' exists.
                .Flag_FFHZeitraum_4 = True
                .Flag_FFHZeitraum_5 = True
                .Flag_FFHZeitraum_6 = True
                .Flag_FFHZeitraum_7 = True

                'Importkennung
                .GUID_Import = Me.GUID_Import

                With dt
                    If .Columns.Contains("TK-25-Blattnummer") Then
                        ' The TK25 sheet is applied only when the column exists and is non-empty.
                        If NZ(.Rows(0)("TK-25-Blattnummer"), "") <> "" Then Ort.SetNewOrtTK25(.Rows(0)("TK-25-Blattnummer"), "")
                    End If
                    If .Columns.Contains("UTMRechtswert") AndAlso .Columns.Contains("UTMHochwert") Then
                        ' UTM coordinates are taken when either value is non-zero.
                        If NZ(.Rows(0)("UTMRechtswert"), 0) <> 0 Or NZ(.Rows(0)("UTMHochwert"), 0) <> 0 Then Ort.SetNewOrt(NZ(.Rows(0)("UTMRechtswert"), 0), NZ(.Rows(0)("UTMHochwert"), 0), 25832)
                    End If
                    If .Columns.Contains("GK-Rechtswert") AndAlso .Columns.Contains("GK-Hochwert") Then
                        If NZ(.Rows(0)("GK-Rechtswert"), 0) <> 0 Or NZ(.Rows(0)("GK-Hochwert"), 0) <> 0 Then
                            ' The first digit of the GK easting chooses the code passed to
                            ' SetNewOrt. For example, 3512345 gives "3" and thus 31467. Any other
                            ' leading digit leaves the coordinates unset.
                            Select Case NZ(.Rows(0)("GK-Rechtswert"), 0).ToString.Substring(0, 1)
                                Case "2"
                                    Ort.SetNewOrt(NZ(.Rows(0)("GK-Rechtswert"), 0), NZ(.Rows(0)("GK-Hochwert"), 0), 31466)
                                Case "3"
                                    Ort.SetNewOrt(NZ(.Rows(0)("GK-Rechtswert"), 0), NZ(.Rows(0)("GK-Hochwert"), 0), 31467)
                                Case "4"
                                    Ort.SetNewOrt(NZ(.Rows(0)("GK-Rechtswert"), 0), NZ(.Rows(0)("GK-Hochwert"), 0), 31468)
                            End Select
                        End If
                    End If
                End With

                ' The place is marked with place type 12, the same subsystem number used in the
                ' species mapping lookup.
                .Mapping_ID_Ortstyp_Add(12)

                .GUID_Parent = GUID_Parent

                .GUID_User = _App.User.GUID_User
                ' The Ort is stored here before its details are added. It is stored again at the
                ' end so that the details, the location and any changed period flags are saved
                ' too.
                .Store()


                'Ortszusatz 1
                .Details.Add(42, 1)

                'Details übertragen
                If dt.Columns.Contains("Lagebeschreibung") Then
                    If NZ(dt.Rows(0)("Lagebeschreibung"), "") <> "" Then .Details.Add(128, dt.Rows(0)("Lagebeschreibung"))
                End If
                If dt.Columns.Contains("Erloschen") Then
                    ' The absolute value accepts both 1 and -1 as set, the latter being how Access
                    ' stores a true Yes/No value.
                    If Math.Abs(CInt(NZ(dt.Rows(0)("Erloschen"), 0))) = 1 Then
                        .Details.Add(87, "1")
                    End If
                End If
                If dt.Columns.Contains("ErloschenGrund") Then
                    If NZ(dt.Rows(0)("ErloschenGrund"), "") <> "" Then .Details.Add(84, NZ(dt.Rows(0)("ErloschenGrund"), ""))
                End If

                If dt.Columns.Contains("Lage") Then
                    ' Only the values 0 to 3 are copied; any other value leaves ID_LageFFHGebiet
                    ' as it is.
                    Select Case CInt(NZ(dt.Rows(0)("Lage"), 0))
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
                If dt.Columns.Contains("Verlustzeitpunkt") Then
                    ' The loss date is saved as dd.MM.yyyy and cuts off the later periods. For
                    ' example, a loss in 2015 fails the test below 2012 and passes the one below
                    ' 2018, so periods 5 to 7 are cleared and 3 and 4 stay. A loss in 2030 or
                    ' later clears nothing.
                    If IsDate(NZ(dt.Rows(0)("Verlustzeitpunkt"), "")) Then
                        .Details.Add(86, CDate(NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).ToString("dd.MM.yyyy"))

                        'Monitorings-Zeiträume entsprechend des Verlustzeitpunkts setzen
                        If CDate(NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2012 Then
                            'White-spot Verlust vor dem ersten Berichtszeitraum. Dann nur in Zeitraum 3 relevant.
                            .Flag_FFHZeitraum_4 = False
                            .Flag_FFHZeitraum_5 = False
                            .Flag_FFHZeitraum_6 = False
                            .Flag_FFHZeitraum_7 = False
                        ElseIf CDate(NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2018 Then
                            .Flag_FFHZeitraum_5 = False
                            .Flag_FFHZeitraum_6 = False
                            .Flag_FFHZeitraum_7 = False

                        ElseIf CDate(NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2024 Then
                            .Flag_FFHZeitraum_6 = False
                            .Flag_FFHZeitraum_7 = False
                        ElseIf CDate(NZ(dt.Rows(0)("Verlustzeitpunkt"), "")).Year < 2030 Then
                            .Flag_FFHZeitraum_7 = False
                        End If

                    End If
                End If
                If dt.Columns.Contains("Ersatzfläche") Then
                    If NZ(dt.Rows(0)("Ersatzfläche"), "") <> "" Then
                        Msg = NZ(dt.Rows(0)("Ersatzfläche"), "")
                        ' The replacement area ID goes through the same BfN conversion as the
                        ' place's own ID, and blank results are not added.
                        Msg = _App.NetObjects.Functions.GetFFHIDOrtBfN(Msg)
                        If Msg.Trim <> "" Then .Details.Add(85, Msg.Trim)
                    End If
                End If
                If dt.Columns.Contains("Ersatzzeitpunkt") Then
                    ' The replacement date is only stored when it parses as a date, in the same
                    ' dd.MM.yyyy form as the loss date.
                    If IsDate(NZ(dt.Rows(0)("Ersatzzeitpunkt"), "")) Then .Details.Add(88, CDate(NZ(dt.Rows(0)("Ersatzzeitpunkt"), "")).ToString("dd.MM.yyyy"))
                End If


                .Store()
                ImportStat.AddInformation("FFH-Monitoring Ort neu angelegt; ID: " & ID)
            End With
            ' Reached only for places that were actually created; skipped IDs stepped the progress
            ' bar before their Continue For.
            If Not _Progress Is Nothing Then _Progress.PerformStep()
        Next


        ' False only when the user confirmed cancelling inside the loop; places created before
        ' that remain stored.
        Return [Continue]

    End Function

#End Region

End Class
