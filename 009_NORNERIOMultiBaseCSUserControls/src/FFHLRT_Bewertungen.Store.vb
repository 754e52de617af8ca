' Saves or discards the edits made in the two grids of FFHLRT_Bewertungen: DataGrid_Bewertungen
' and DataGrid_Gesamtbewertung. Each row keeps paired _DB and _Grid columns. Store compares each
' pair, builds one clsFFHLRTBewertung per changed row, stores it, and copies the stored values
' back into the _DB columns. After writing, it calls CheckFFHLRTBewertungen and, when asked,
' clears FFHKBSLRTItems and calls both ReloadData methods, the same sequence Cancel uses. The edit
' and map buttons act on Ort_UG directly or open a context menu under the place header.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.RessourcenFiles
Imports WinControls.ListView
Imports DevExpress.Utils.VisualEffects
Imports NORNERIO.Standard.PropertyGrid.PropertyGridEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The reload button throws away unsaved grid edits by rebuilding from stored data rather than
    ''' writing anything.
    ''' </summary>
    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        Cancel()
    End Sub

    ''' <summary>
    ''' The save button always uses the default ReloadData = True, so the grids are rebuilt from
    ''' what was actually stored.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Store()
    End Sub

    ''' <summary>
    ''' Passing ReloadData = False writes the changes and runs the check but leaves the grids as
    ''' they are; their _DB columns have still been updated for every row whose Store succeeded.
    ''' </summary>
    Public Sub Store(Optional ReloadData As Boolean = True)
        ' With no rows in the detail grid nothing is written, not even pending changes in
        ' DataGrid_Gesamtbewertung; the control is only refreshed.
        If DataGrid_Bewertungen.Rows.Count = 0 Then
            If ReloadData Then
                FFHKBSLRTItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If
            Exit Sub
        End If

        ' Without a current cell the edit-mode checks below could not run, so this path also skips
        ' all writing.
        If DataGrid_Bewertungen.CurrentCell Is Nothing Then
            If ReloadData Then
                FFHKBSLRTItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If
            Exit Sub
        End If
        ' Commits the open cell and runs the CellEndEdit handler by hand so that the _Grid columns
        ' hold the typed value before the comparison below reads them.
        If DataGrid_Bewertungen.CurrentCell.IsInEditMode Then
            DataGrid_Bewertungen.EndEdit()
            DataGrid_Bewertungen_CellEndEdit(DataGrid_Bewertungen, New DataGridViewCellEventArgs(DataGrid_Bewertungen.CurrentCell.ColumnIndex, DataGrid_Bewertungen.CurrentCell.RowIndex))
        End If

        ' The overall grid may have no current cell even when the detail grid has one, hence the
        ' extra Nothing check before IsInEditMode.
        If DataGrid_Gesamtbewertung.CurrentCell IsNot Nothing AndAlso DataGrid_Gesamtbewertung.CurrentCell.IsInEditMode Then
            DataGrid_Gesamtbewertung.EndEdit()
            DataGrid_Gesamtbewertung_CellEndEdit(DataGrid_Gesamtbewertung, New DataGridViewCellEventArgs(DataGrid_Gesamtbewertung.CurrentCell.ColumnIndex, DataGrid_Gesamtbewertung.CurrentCell.RowIndex))
        End If

        ' In read-only mode nothing is written, but the check routine still runs and the grids are
        ' reloaded, so the display matches the stored state.
        If Not CanEdit Then
            _App.NetObjects.Functions.CheckFFHLRTBewertungen(_App, _ID_LRT, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True)
            If ReloadData Then
                FFHKBSLRTItems.ClearData()
                ReloadData_Bewertungen(False)
                ReloadData_Gesamtbewertung()
            End If
            Exit Sub
        End If

        Dim BewertungOK As BaseClasses.clsFFHLRTBewertung = Nothing
        Dim Wert_GridValue As String = ""

        ' A row is written only if one of its _Grid values differs from its _DB value, the
        ' observer differs from _GUID_Beobachter, or the row is linked to a species list.
        For Each Row As DataGridViewRow In DataGrid_Bewertungen.Rows
            Dim ID_KBRT As Integer = NZ(Row.Cells("ID_KBSLRT").Value, 0)
            ' The placeholder "- keine Auswahl -" is removed, so an unselected entry compares and
            ' stores as an empty string.
            Wert_GridValue = NZ(Row.Cells("Wert_Grid").Value, "").ToString.Trim.Replace("- keine Auswahl -", "")

            ' Rows with a nonzero ID_LRTArtenliste never pass this test, so they are stored on
            ' every save even when no visible value changed.
            If NZ(Row.Cells("Wert_DB").Value, "") = Wert_GridValue AndAlso NZ(Row.Cells("Bewertung_DB").Value, "") = NZ(Row.Cells("Bewertung_Grid").Value, "") AndAlso
                        NZ(Row.Cells("Bewertung_Gutachterlich_DB").Value, "") = NZ(Row.Cells("Bewertung_Gutachterlich_Grid").Value, "") AndAlso
                        NZ(Row.Cells("Bemerkung_DB").Value, "") = NZ(Row.Cells("Bemerkung_Grid").Value, "") AndAlso
                        NZ(Row.Cells("Gutachterlich_Begruendung_DB").Value, "") = NZ(Row.Cells("Gutachterlich_Begruendung_Grid").Value, "") AndAlso
                        GUID_Equal(NZ(Row.Cells("GUID_Beobachter").Value, ""), _GUID_Beobachter) AndAlso NZ(Row.Cells("ID_LRTArtenliste").Value, "") = 0 Then
                Continue For
            End If

            ' Rows without a numeric ID_KBSLRT have no criterion to store against and are skipped.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Row.Cells("ID_KBSLRT").Value) Then
                Continue For
            End If

            ' The unit suffix is stripped before parsing, for example "12 m" with Einheit "m"
            ' gives "12".
            If NZ(Row.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                Wert_GridValue = Wert_GridValue.Replace(NZ(Row.Cells("Einheit").Value, "").ToString.Trim, "").Trim
            End If

            Select Case CType(NZ(Row.Cells("ID_DataType").Value, 0), BaseClasses.clsEnums.eFFHDataType)
                ' For percent rows the "%" sign is also removed, so "25 %" becomes "25" and can
                ' pass IsNumber.
                Case BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung
                    Wert_GridValue = Wert_GridValue.Replace("%", "").Trim
            End Select

            ' One rating object per changed row, identified by criterion ID, _ID_LRT, the place
            ' grid GUID and _Jahr; its properties are filled from the _Grid columns below.
            BewertungOK = New BaseClasses.clsFFHLRTBewertung(_App, ID_KBRT, _ID_LRT, _GUID_Ort_Grid, _Jahr)

            With BewertungOK
                Select Case CType(NZ(Row.Cells("ID_DataType").Value, 0), BaseClasses.clsEnums.eFFHDataType)
                    Case BaseClasses.clsEnums.eFFHDataType.DT_Auswahl
                        .Bewertung = CInt(Row.Cells("Bewertung_Grid").Value)
                        ' Selection rows store the value text only when Flag_Begruendung is set;
                        ' otherwise Wert_String is left untouched.
                        If CBool(NZ(Row.Cells("Flag_Begruendung").Value, 0)) Then .Wert_String = Wert_GridValue
                        .Bewertung_Gutachterlich = CInt(Row.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                        .Bewertung = CInt(Row.Cells("Bewertung_Grid").Value)
                        .Wert_String = Wert_GridValue
                        .Bewertung_Gutachterlich = CInt(Row.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                        .Wert_String = Wert_GridValue

                    ' For integer types a non-numeric entry, including an empty one, assigns
                    ' Nothing to Wert_Long instead of raising a conversion error.
                    Case BaseClasses.clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_Integer, BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_UG, BaseClasses.clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_TG
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_GridValue) Then
                            .Wert_Long = CLng(Wert_GridValue)
                        Else
                            .Wert_Long = Nothing
                        End If

                    ' Decimal points are turned into commas before CDbl_DE, so "2.5" and "2,5"
                    ' both reach the parser in comma form.
                    Case BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_GridValue) Then
                            .Wert_Double = CDbl_DE(Wert_GridValue.Replace(".", ","))
                        Else
                            .Wert_Double = Nothing
                        End If

                    ' Percentages are stored as fractions: an entry of "25" becomes 25 / 100 =
                    ' 0.25.
                    Case BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_GridValue) Then
                            .Wert_Double = CDbl_DE(Wert_GridValue.Replace(".", ",")) / 100
                        Else
                            .Wert_Double = Nothing
                        End If

                    Case BaseClasses.clsEnums.eFFHDataType.DT_Auswahl, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                        .Bewertung = CInt(Row.Cells("Bewertung_Grid").Value)
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_GridValue) Then
                            .Wert_Long = CLng(Wert_GridValue)
                        Else
                            .Wert_Long = Nothing
                        End If
                        .Bewertung_Gutachterlich = CInt(Row.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung
                        .Bewertung = CInt(Row.Cells("Bewertung_Grid").Value)
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_GridValue) Then
                            .Wert_Double = CDbl_DE(Wert_GridValue.Replace(".", ","))
                        Else
                            .Wert_Double = Nothing
                        End If
                        .Bewertung_Gutachterlich = CInt(Row.Cells("Bewertung_Gutachterlich_Grid").Value)

                    Case BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung
                        .Bewertung = CInt(Row.Cells("Bewertung_Grid").Value)
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_GridValue) Then
                            .Wert_Double = CDbl_DE(Wert_GridValue.Replace(".", ",")) / 100
                        Else
                            .Wert_Double = Nothing
                        End If
                        .Bewertung_Gutachterlich = CInt(Row.Cells("Bewertung_Gutachterlich_Grid").Value)

                End Select

                ' The current observer is written to every stored row, so saving reassigns rows to
                ' whoever is set now.
                .GUID_Beobachter = GUID_Beobachter
                ' The remark column is held in Wert and later written back to Bemerkung_DB.
                .Wert = NZ(Row.Cells("Bemerkung_Grid").Value, "")
                .Gutachterlich_Begruendung = NZ(Row.Cells("Gutachterlich_Begruendung_Grid").Value, "")

                ' For species-list criteria, the mapping is taken from IDs_LRTArten under this
                ' criterion's ID; if the key is missing, the mapping is emptied so that no earlier
                ' species list is stored again.
                If .ID_LRTArtenliste > 0 Then
                    If IDs_LRTArten.ContainsKey(.ID_KBSLRT) Then
                        .Mapping_Arten = IDs_LRTArten(.ID_KBSLRT)
                    Else
                        .Mapping_Arten.Clear()
                    End If
                End If

                ' Only after a successful Store are the _DB columns brought up to date. A failed
                ' row keeps its old _DB values, so it still counts as changed on the next save
                ' when the grid is not reloaded.
                If .Store Then
                    Row.Cells("Bemerkung_DB").Value = .Wert
                    Row.Cells("Gutachterlich_Begruendung_DB").Value = .Gutachterlich_Begruendung
                    Row.Cells("Bewertung_DB").Value = .Bewertung
                    Row.Cells("Bewertung_Gutachterlich_DB").Value = .Bewertung_Gutachterlich

                    Select Case CType(NZ(Row.Cells("ID_DataType").Value, 0), BaseClasses.clsEnums.eFFHDataType)
                        Case BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                            Row.Cells("Wert_DB").Value = .Wert_String

                        Case BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                            Row.Cells("Wert_DB").Value = .Wert_String

                        ' The stored double is rebuilt as display text with a comma and the unit,
                        ' for example 2.5 with Einheit "m" gives "2,5 m".
                        Case BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Double_ohne_Bewertung
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Wert_Double) Then Row.Cells("Wert_DB").Value = .Wert_Double.ToString.Replace(".", ",")

                            If NZ(Row.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                Row.Cells("Wert_DB").Value = Row.Cells("Wert_DB").Value & " " & NZ(Row.Cells("Einheit").Value, "").ToString.Trim
                            End If

                        Case BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung
                            ' The fraction is shown again as a whole percent: 0.25 * 100 = 25
                            ' gives "25 %"; CInt rounds any remaining decimals.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Wert_Double) Then Row.Cells("Wert_DB").Value = CInt(.Wert_Double * 100) & " %"

                        Case BaseClasses.clsEnums.eFFHDataType.DT_Auswahl, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, BaseClasses.clsEnums.eFFHDataType.DT_Text_ohne_Bewertung
                            ' The stored long is written back, followed by the unit when one is
                            ' set, mirroring the double branch.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Wert_Long) Then Row.Cells("Wert_DB").Value = .Wert_Long
                            If NZ(Row.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                Row.Cells("Wert_DB").Value = Row.Cells("Wert_DB").Value & " " & NZ(Row.Cells("Einheit").Value, "").ToString.Trim
                            End If

                    End Select
                End If
            End With
        Next
        ' Overall rows carry only the rating, the expert rating and its justification, so only
        ' these three pairs decide whether a row is written.
        For Each Row As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
            Dim ID_KBRT As Integer = NZ(Row.Cells("ID_KBSLRT").Value, 0)

            If NZ(Row.Cells("Bewertung_DB").Value, "") = NZ(Row.Cells("Bewertung_Grid").Value, "") AndAlso
                NZ(Row.Cells("Gutachterlich_Begruendung_DB").Value, "") = NZ(Row.Cells("Gutachterlich_Begruendung_Grid").Value, "") AndAlso
                NZ(Row.Cells("Bewertung_Gutachterlich_DB").Value, "") = NZ(Row.Cells("Bewertung_Gutachterlich_Grid").Value, "") Then
                Continue For
            End If

            BewertungOK = New BaseClasses.clsFFHLRTBewertung(_App, ID_KBRT, _ID_LRT, _GUID_Ort_Grid, _Jahr)
            With BewertungOK
                .Bewertung = CInt(Row.Cells("Bewertung_Grid").Value)
                .Bewertung_Gutachterlich = CInt(Row.Cells("Bewertung_Gutachterlich_Grid").Value)
                .Gutachterlich_Begruendung = NZ(Row.Cells("Gutachterlich_Begruendung_Grid").Value, "")
                .GUID_Beobachter = GUID_Beobachter
                If .Store Then
                    Row.Cells("Bewertung_DB").Value = .Bewertung
                    Row.Cells("Bewertung_Gutachterlich_DB").Value = .Bewertung_Gutachterlich
                    Row.Cells("Gutachterlich_Begruendung_DB").Value = .Gutachterlich_Begruendung
                End If
            End With
        Next

        ' Runs after both loops so the check sees every value written in this call.
        _App.NetObjects.Functions.CheckFFHLRTBewertungen(_App, _ID_LRT, _GUID_Ort_Grid, _Jahr, _App.System.Bundesland, True)

        ' ClearData comes before the reloads so that ReloadData_Bewertungen and
        ' ReloadData_Gesamtbewertung rebuild from current data.
        If ReloadData Then
            FFHKBSLRTItems.ClearData()
            ReloadData_Bewertungen(False)
            ReloadData_Gesamtbewertung()
        End If
    End Sub

    ''' <summary>
    ''' Discards all unsaved edits by rebuilding both grids without writing, then also refreshes the
    ''' status bar, which Store does not do.
    ''' </summary>
    Public Sub Cancel()
        FFHKBSLRTItems.ClearData()
        ReloadData_Bewertungen(False)
        ReloadData_Gesamtbewertung()
        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' The panel sizes and the first panel's width are set again on every resize, then
    ''' RefreshDesign redraws the bar with the new layout.
    ''' </summary>
    Private Sub InfoBar_Resize(sender As Object, e As EventArgs) Handles InfoBar.Resize
        With InfoBar
            .SetPanelSize(0, 12, 88)
            .SetPanelSize(1, 12, 88)
            .SetPanelSize(2, 12, 88)

            .SetPanelWidth(0, 75)
            .RefreshDesign()
        End With
    End Sub

    Private Sub cmdEditUG_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        ' An empty or all-zero _GUID_Ort_TF means there is only the UG place, so it is edited
        ' directly without a menu; with no Ort_UG the click does nothing.
        If _GUID_Ort_TF.Trim = "" OrElse GUID_Equal(_GUID_Ort_TF, Guid.Empty.ToString) Then
            If Ort_UG Is Nothing Then Exit Sub
            RaiseEvent EditOrt(Ort_UG)
            Exit Sub
        End If

        ' The menu is anchored 48 pixels left of the header's right edge and 27 pixels below its
        ' top. PointToScreen converts this because ContextMenuStrip.Show expects screen
        ' coordinates.
        Dim Pos As Point = New Point(HeaderOrtsInfos.Left + HeaderOrtsInfos.Width - 40 - 8, HeaderOrtsInfos.Top + 27)
        Pos = HeaderOrtsInfos.PointToScreen(Pos)

        _ContextMenu_Edit.Show(Pos, ToolStripDropDownDirection.BelowRight)
    End Sub

    Private Sub cmdShowMapUG_Click(sender As Object, e As EventArgs) Handles cmdShowMap.Click
        ' Same choice as the edit button: with no valid _GUID_Ort_TF, the UG place is shown in the
        ' map directly.
        If _GUID_Ort_TF.Trim = "" OrElse GUID_Equal(_GUID_Ort_TF, Guid.Empty.ToString) Then
            If Ort_UG Is Nothing Then Exit Sub
            RaiseEvent ShowInMap(Ort_UG)
            Exit Sub
        End If

        ' Anchored 72 pixels left of the header's right edge, further left than the edit menu, and
        ' opened below and to the right of that point.
        Dim Pos As Point = New Point(HeaderOrtsInfos.Left + HeaderOrtsInfos.Width - 60 - 12, HeaderOrtsInfos.Top + 27)
        Pos = HeaderOrtsInfos.PointToScreen(Pos)

        _ContextMenu_Map.Show(Pos, ToolStripDropDownDirection.BelowRight)
    End Sub

End Class
