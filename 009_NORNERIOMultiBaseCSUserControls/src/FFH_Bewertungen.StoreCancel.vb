' Saves or discards the edits in the control's two rating grids and handles its header buttons.
' Store reads the detail grid and then the overall-rating grid. In each row it compares the *_Grid
' cells with the *_DB cells that hold the last stored state, and it writes only the rows that
' differ, using a new clsFFHBewertung per row. After each successful write it copies the stored
' values back into the *_DB cells, so the next comparison treats the row as unchanged. Store and
' Cancel both finish by clearing FFHKBSItems and reloading both grids; in Store this happens only
' when ReloadData is True.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Passing ReloadData = False saves without rebuilding the grids, which leaves the caller
    ''' responsible for any reload.
    ''' </summary>
    Public Sub Store(Optional ReloadData As Boolean = True)
        Dim ClsBewertung As clsFFHBewertung = Nothing

        Dim strValueBez As String = ""
        Dim lngID_KBS As Integer = 0

        ' If the detail grid is empty or has no current cell, Store ends here without writing
        ' anything, including the overall-rating rows; only the optional reload runs.
        If DataGrid_Bewertungen.Rows.Count = 0 Then
            If ReloadData Then
                FFHKBSItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If

            Exit Sub

        ElseIf DataGrid_Bewertungen.CurrentCell Is Nothing Then
            If ReloadData Then
                FFHKBSItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If

            Exit Sub
        End If

        ' EndEdit moves the editor's text into the cell. The handler is then called directly so
        ' that whatever DataGrid_Bewertungen_CellEndEdit does after a finished edit also happens
        ' for the cell still being typed in, before the loop below reads the rows.
        If DataGrid_Bewertungen.CurrentCell.IsInEditMode Then
            '--> Den aktuellen Inhalt der Zelle auch speichern
            DataGrid_Bewertungen.EndEdit()
            DataGrid_Bewertungen_CellEndEdit(DataGrid_Bewertungen, New DataGridViewCellEventArgs(DataGrid_Bewertungen.CurrentCell.ColumnIndex, DataGrid_Bewertungen.CurrentCell.RowIndex))
        End If

        ' The overall grid can have no current cell, so it is checked for Nothing before
        ' IsInEditMode is read.
        If DataGrid_Gesamtbewertung.CurrentCell IsNot Nothing AndAlso DataGrid_Gesamtbewertung.CurrentCell.IsInEditMode Then
            '--> Den aktuellen Inhalt der Zelle auch speichern
            DataGrid_Gesamtbewertung.EndEdit()
            DataGrid_Gesamtbewertung_CellEndEdit(DataGrid_Gesamtbewertung, New DataGridViewCellEventArgs(DataGrid_Gesamtbewertung.CurrentCell.ColumnIndex, DataGrid_Gesamtbewertung.CurrentCell.RowIndex))
        End If

        ' A read-only control writes no rows, but CheckFFHBewertungen still runs with the same
        ' arguments as after a save, followed by the optional reload.
        If Me.CanEdit = False Then
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, _ID_Art, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True, 1)

            If ReloadData Then
                FFHKBSItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If

            Exit Sub

        End If

        ' Detail rows: each row carries both the grid value and the last stored value, so only
        ' real changes cause a database write.
        For Each R As DataGridViewRow In DataGrid_Bewertungen.Rows
            lngID_KBS = NZ(R.Cells("ID_KBS").Value, 0)

            ' Removing the placeholder text makes an unselected choice compare and store as an
            ' empty string.
            strValueBez = NZ(R.Cells("Wert_Grid").Value, "").ToString.Trim.Replace("- keine Auswahl -", "")

            ' A row is skipped only when its value, both ratings, remark and justification all
            ' equal their stored counterparts and its observer matches _GUID_Beobachter. A
            ' different observer forces a rewrite even when the values are unchanged. Wert_DB is
            ' written back with the unit or "%" attached, for example "12 m", so it matches the
            ' untrimmed grid text.
            If NZ(R.Cells("Wert_DB").Value, "") = strValueBez And
                NZ(R.Cells("Bewertung_DB").Value, "") = NZ(R.Cells("Bewertung_Grid").Value, "") And
                NZ(R.Cells("Bewertung_Gutachterlich_DB").Value, "") = NZ(R.Cells("Bewertung_Gutachterlich_Grid").Value, "") And
                NZ(R.Cells("Bemerkung_DB").Value, "") = NZ(R.Cells("Bemerkung_Grid").Value, "") And
                NZ(R.Cells("Gutachterlich_Begruendung_DB").Value, "") = NZ(R.Cells("Gutachterlich_Begruendung_Grid").Value, "") And
                GUID_Equal(CStr(NZ(R.Cells("GUID_Beobachter").Value, "")), _GUID_Beobachter) Then
                Continue For
            End If

            ' Rows whose ID_KBS is not numeric have no record key and are never written.
            If Not IsNumber(R.Cells("ID_KBS").Value) Then Continue For

            ' Every occurrence of the unit text is removed, so with Einheit "m" the value "12 m"
            ' becomes "12" before it is parsed.
            If NZ(R.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                strValueBez = strValueBez.Replace(NZ(R.Cells("Einheit").Value, "").ToString.Trim, "").Trim()
            End If

            ' For percent types the "%" is stripped as well, so "45 %" becomes "45".
            Select Case CType(NZ(R.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)
                Case clsEnums.eFFHDataType.DT_Prozent,
                     clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Prozent
                    strValueBez = strValueBez.Replace("%", "").Trim

            End Select

            ' Each changed row gets its own object keyed by KBS id, species, place and year.
            ClsBewertung = New clsFFHBewertung(_App, lngID_KBS, _ID_Art, _GUID_Ort_Grid, _Jahr)
            With ClsBewertung
                ' Types that carry a rating take Bewertung and Bewertung_Gutachterlich from the
                ' grid through CInt. The ohne_Bewertung types set only the value field that
                ' matches their type.
                Select Case CType(NZ(R.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)
                    Case clsEnums.eFFHDataType.DT_Auswahl
                        .Bewertung = CInt(R.Cells("Bewertung_Grid").Value)

                        ' For a chosen rating (Abundanz), the value text is stored only when the row's
                        ' Flag_Begruendung is set; the ratings are always taken over.
                        If CBool(NZ(R.Cells("Flag_Begruendung").Value, 0)) Then
                            .Wert_String = strValueBez
                        End If

                        .Bewertung_Gutachterlich = CInt(R.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case clsEnums.eFFHDataType.DT_Text,
                         clsEnums.eFFHDataType.DT_Text
                        .Bewertung = CInt(R.Cells("Bewertung_Grid").Value)
                        .Wert_String = strValueBez
                        .Bewertung_Gutachterlich = CInt(R.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                        .Wert_String = strValueBez

                    Case clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung
                        ' Text that is not numeric stores Nothing rather than failing in CLng.
                        If IsNumber(strValueBez) Then
                            .Wert_Long = CLng(strValueBez)
                        Else
                            .Wert_Long = Nothing
                        End If

                    Case clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Double_ohne_Bewertung
                        If IsNumber(strValueBez) Then
                            ' Dots become commas so that both "2.5" and "2,5" reach CDbl_DE in the
                            ' comma form.
                            .Wert_Double = CDbl_DE(strValueBez.Replace(".", ","))
                        Else
                            .Wert_Double = Nothing
                        End If

                    Case clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung
                        If IsNumber(strValueBez) Then
                            ' Percentages are stored as fractions: "45" gives 45 / 100 = 0.45.
                            .Wert_Double = CDbl_DE(strValueBez.Replace(".", ",")) / 100
                        Else
                            .Wert_Double = Nothing
                        End If

                    Case clsEnums.eFFHDataType.DT_Integer,
                         clsEnums.eFFHDataType.DT_Integer
                        ' Integer types with a rating set the rating, the value and the expert
                        ' rating, in that order.
                        .Bewertung = CInt(R.Cells("Bewertung_Grid").Value)

                        If IsNumber(strValueBez) Then
                            .Wert_Long = CLng(strValueBez)
                        Else
                            .Wert_Long = Nothing
                        End If

                        .Bewertung_Gutachterlich = CInt(R.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case clsEnums.eFFHDataType.DT_Double,
                         clsEnums.eFFHDataType.DT_Double
                        .Bewertung = CInt(R.Cells("Bewertung_Grid").Value)

                        If IsNumber(strValueBez) Then
                            ' The same comma conversion as for the unrated double type applies
                            ' here.
                            .Wert_Double = CDbl_DE(strValueBez.Replace(".", ","))
                        Else
                            .Wert_Double = Nothing
                        End If

                        .Bewertung_Gutachterlich = CInt(R.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case clsEnums.eFFHDataType.DT_Prozent,
                         clsEnums.eFFHDataType.DT_Prozent
                        .Bewertung = CInt(R.Cells("Bewertung_Grid").Value)

                        If IsNumber(strValueBez) Then
                            ' The same fraction conversion applies: "80" is stored as 0.8.
                            .Wert_Double = CDbl_DE(strValueBez.Replace(".", ",")) / 100
                        Else
                            .Wert_Double = Nothing
                        End If

                        .Bewertung_Gutachterlich = CInt(R.Cells("Bewertung_Gutachterlich_Grid").Value)

                End Select

                ' Observer, remark and justification are set for every data type, independent of
                ' the branch above.
                .GUID_Beobachter = Me.GUID_Beobachter
                .Wert = CStr(NZ(R.Cells("Bemerkung_Grid").Value, ""))
                .Gutachterlich_Begruendung = CStr(NZ(R.Cells("Gutachterlich_Begruendung_Grid").Value, ""))

                ' The *_DB cells are updated only when Store returns True. A failed write leaves
                ' the row different from its stored state, so the next call to Store tries it
                ' again.
                If .Store Then
                    R.Cells("Bemerkung_DB").Value = .Wert
                    R.Cells("Gutachterlich_Begruendung_DB").Value = .Gutachterlich_Begruendung
                    R.Cells("Bewertung_DB").Value = .Bewertung
                    R.Cells("Bewertung_Gutachterlich_DB").Value = .Bewertung_Gutachterlich

                    ' The stored value is rebuilt in the same display form that the grid text has,
                    ' so the comparison at the top of the loop matches on the next call.
                    Select Case CType(NZ(R.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)
                        Case clsEnums.eFFHDataType.DT_Text
                            R.Cells("Wert_DB").Value = .Wert_String

                        Case clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Text
                            R.Cells("Wert_DB").Value = .Wert_String

                        Case clsEnums.eFFHDataType.DT_Double,
                             clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Double

                            If IsNumber(.Wert_Double) Then
                                ' Wert_Double 2.5 with Einheit "m" becomes "2,5", and then "2,5 m"
                                ' after the unit is appended below.
                                R.Cells("Wert_DB").Value = .Wert_Double.ToString().Replace(".", ",")
                            End If

                            If NZ(R.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                R.Cells("Wert_DB").Value = R.Cells("Wert_DB").Value & " " & NZ(R.Cells("Einheit").Value, "").ToString.Trim
                            End If

                        Case clsEnums.eFFHDataType.DT_Prozent,
                             clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Prozent

                            If IsNumber(.Wert_Double) Then
                                ' The fraction is turned back into a whole percentage: 0.45 × 100
                                ' → CInt 45 → "45 %". CInt rounds away any fractional percent.
                                R.Cells("Wert_DB").Value = CStr(CInt(.Wert_Double * 100)) & " %"
                            End If

                        Case clsEnums.eFFHDataType.DT_Integer,
                             clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Integer

                            ' The integer is written unformatted, and the unit is appended after a
                            ' space, for example "12 m".
                            If IsNumber(.Wert_Long) Then R.Cells("Wert_DB").Value = .Wert_Long

                            If NZ(R.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                R.Cells("Wert_DB").Value = R.Cells("Wert_DB").Value & " " & NZ(R.Cells("Einheit").Value, "").ToString.Trim
                            End If
                    End Select

                End If

            End With
        Next

        ' Overall-rating rows are compared only on rating, expert rating and justification. The
        ' observer is not part of the skip test here, and no value field is written.
        For Each R As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
            lngID_KBS = NZ(R.Cells("ID_KBS").Value, 0)

            If NZ(R.Cells("Bewertung_DB").Value, "") = NZ(R.Cells("Bewertung_Grid").Value, "") AndAlso
                NZ(R.Cells("Gutachterlich_Begruendung_DB").Value, "") = NZ(R.Cells("Gutachterlich_Begruendung_Grid").Value, "") AndAlso
                NZ(R.Cells("Bewertung_Gutachterlich_DB").Value, "") = NZ(R.Cells("Bewertung_Gutachterlich_Grid").Value, "") Then
                Continue For
            End If

            ' The row is keyed the same way as the detail rows, by KBS id, species, place and
            ' year.
            ClsBewertung = New clsFFHBewertung(_App, lngID_KBS, _ID_Art, _GUID_Ort_Grid, _Jahr)
            ClsBewertung.Bewertung = CInt(R.Cells("Bewertung_Grid").Value)
            ClsBewertung.Bewertung_Gutachterlich = CInt(R.Cells("Bewertung_Gutachterlich_Grid").Value)
            ClsBewertung.Gutachterlich_Begruendung = CStr(NZ(R.Cells("Gutachterlich_Begruendung_Grid").Value, ""))

            ClsBewertung.GUID_Beobachter = Me.GUID_Beobachter
            ' As in the detail loop, the *_DB cells change only after a successful Store.
            If ClsBewertung.Store Then
                R.Cells("Bewertung_DB").Value = ClsBewertung.Bewertung
                R.Cells("Bewertung_Gutachterlich_DB").Value = ClsBewertung.Bewertung_Gutachterlich
                R.Cells("Gutachterlich_Begruendung_DB").Value = ClsBewertung.Gutachterlich_Begruendung
            End If
        Next

        ' This runs once after both loops, with the control's species, place, year and the
        ' system's Bundesland.
        _App.NetObjects.Functions.CheckFFHBewertungen(_App, _ID_Art, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True, 1)

        ' Reloading rebuilds both grids from stored data, replacing the *_DB values patched in
        ' above.
        If ReloadData Then
            FFHKBSItems.ClearData()
            ReloadData_Bewertungen(False)
            ReloadData_Gesamtbewertung()
        End If

    End Sub

    ''' <summary>
    ''' Unsaved grid edits are discarded by clearing the cached items and reloading both grids from
    ''' stored data. Unlike Store, this also refreshes the status bar.
    ''' </summary>
    Public Sub Cancel()
        _FFHKBSItems.ClearData()

        ReloadData_Bewertungen(False)
        ReloadData_Gesamtbewertung()

        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' The reload button discards edits through Cancel.
    ''' </summary>
    Private Sub cmdReload_Click(sender As System.Object, e As System.EventArgs) Handles cmdReload.Click
        Cancel()
    End Sub

    ''' <summary>
    ''' The save button calls Store with its default reload, so the grids are rebuilt after saving.
    ''' </summary>
    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        Store()
    End Sub

    ''' <summary>
    ''' The same panel settings are applied again on every resize, so the panels stay equal after
    ''' the bar changes width.
    ''' </summary>
    Private Sub InfoBar_Resize(sender As Object, e As System.EventArgs) Handles InfoBar.Resize
        With InfoBar
            '--> Alle Panels wieder gleich breit machen
            .SetPanelSize(0, 15, 85)
            .SetPanelSize(1, 15, 85)
            .SetPanelSize(2, 15, 85)

            ' Panel 0 then gets a fixed width, and RefreshDesign redraws the bar with the new
            ' sizes.
            .SetPanelWidth(0, 100)

            .RefreshDesign()
        End With
    End Sub

    Private Sub cmdAddBeobachtung_Click(sender As Object, e As System.EventArgs) Handles cmdAddBeobachtung.Click
        ' The menu anchor is measured from the header's right edge and converted to screen
        ' coordinates, because Show takes a screen point.
        Dim P As New Point(HeaderOrtsInfos.Left + HeaderOrtsInfos.Width - 20 - 4, HeaderOrtsInfos.Top + 27)

        P = HeaderOrtsInfos.PointToScreen(P)

        _ContextMenu_Beobachtung.Show(P, ToolStripDropDownDirection.BelowRight)
    End Sub

    Private Sub cmdEditUG_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdit.Click
        ' With no _GUID_Ort_TF, or only Guid.Empty, the event is raised for Ort_UG directly and
        ' nothing happens if Ort_UG is Nothing. Otherwise a context menu is opened further left on
        ' the header than the observation menu.
        If _GUID_Ort_TF.Trim = "" Or GUID_Equal(_GUID_Ort_TF, Guid.Empty.ToString) Then
            If Ort_UG Is Nothing Then Exit Sub
            RaiseEvent EditOrt(Ort_UG)
        Else
            Dim P As New Point(HeaderOrtsInfos.Left + HeaderOrtsInfos.Width - 40 - 8, HeaderOrtsInfos.Top + 27)

            P = HeaderOrtsInfos.PointToScreen(P)

            _ContextMenu_Edit.Show(P, ToolStripDropDownDirection.BelowRight)
        End If
    End Sub

    Private Sub cmdShowMapUG_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowMap.Click
        ' The map button follows the same rule as the edit button, and its menu anchor sits
        ' further left still.
        If _GUID_Ort_TF.Trim = "" Or GUID_Equal(_GUID_Ort_TF, Guid.Empty.ToString) Then
            If Ort_UG Is Nothing Then Exit Sub
            RaiseEvent ShowInMap(Ort_UG)
        Else
            Dim P As New Point(HeaderOrtsInfos.Left + HeaderOrtsInfos.Width - 60 - 12, HeaderOrtsInfos.Top + 27)
            P = HeaderOrtsInfos.PointToScreen(P)

            _ContextMenu_Map.Show(P, ToolStripDropDownDirection.BelowRight)

        End If
    End Sub

End Class
