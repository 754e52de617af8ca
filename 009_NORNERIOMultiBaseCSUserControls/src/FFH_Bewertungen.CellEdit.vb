' Handles editing in the two rating grids. It decides which cells may be edited, cleans up the
' values entered, turns A/B/C grades into numbers and restyles the rows afterwards. The
' CellBeginEdit handlers cancel edits by column and by the row's data type, and they strip the
' unit or percent suffix so that only the bare number is edited. The CellEndEdit handlers validate
' the text, put back Wert_DB when the input is bad, add the suffix again and map grade letters to
' 1/2/3, then call RefreshRowStyle, RefreshStatusBar and RefreshGesamtbewertungen.
' EditingControlShowing hooks key and wheel handlers onto the editing controls of
' DataGrid_Bewertungen, which filter keystrokes by data type and keep the combo boxes from
' changing their selection.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports Syncfusion.Windows.Forms
Imports System.Text

Partial Public Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Restyles every row of DataGrid_Bewertungen when passed False, or of DataGrid_Gesamtbewertung
    ''' when passed True. It then limits Bewertung_Text input to 255 characters and refreshes the
    ''' status bar, and it runs after each end-edit that changes a value or grade.
    ''' </summary>
    Private Sub RefreshRowStyle(Gesamtbewertungen As Boolean)

        If Gesamtbewertungen = False Then
            ' The first pass styles each detail row without an ID list.
            For Each Row As DataGridViewRow In DataGrid_Bewertungen.Rows
                Application.NetObjects.Functions.RefreshFFHRowStyle(Application, Row, Nothing, True)
            Next

            ' The filled IDs are gathered only after every row has had its first pass, so the
            ' second pass gives each row the IDs of all rows that count as filled at that moment.
            Dim IDKBSList As List(Of Integer) = GetFilledIDKBS()

            For Each Row As DataGridViewRow In DataGrid_Bewertungen.Rows
                Application.NetObjects.Functions.RefreshFFHRowStyle(Application, Row, IDKBSList, True)
            Next

        Else
            Dim IDKBSList As New List(Of Integer)
            ' The overall grid gets a single pass and is never given an ID list.
            For Each Row As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
                Application.NetObjects.Functions.RefreshFFHRowStyle(Application, Row, Nothing, True)
            Next
        End If

        ' This runs on every refresh and is skipped when the grid has no column named
        ' Bewertung_Text.
        If DataGrid_Bewertungen.Columns("Bewertung_Text") IsNot Nothing Then CType(DataGrid_Bewertungen.Columns("Bewertung_Text"), DataGridViewTextBoxColumn).MaxInputLength = 255

        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Collects, in grid order, the ID_KBS of each row that GetFFHRowStatusIsFilled reports as
    ''' filled. An ID shared by several filled rows is added once per row, and an empty grid gives
    ''' an empty list.
    ''' </summary>
    Private Function GetFilledIDKBS() As List(Of Integer)
        Dim RV As New List(Of Integer)
        Dim IDKBS As Integer
        For Each Row As DataGridViewRow In DataGrid_Bewertungen.Rows

            IDKBS = NZ(Row.Cells("ID_KBS").Value, 0)
            ' This branch is empty on purpose: a row whose ID comes out as 0 is skipped without
            ' asking whether it is filled.
            If IDKBS = 0 Then
            ElseIf Application.NetObjects.Functions.GetFFHRowStatusIsFilled(Row) Then
                RV.Add(IDKBS)
            End If
        Next
        Return RV
    End Function

    ''' <summary>
    ''' In the overall grid only Bewertung_Gutachterlich_Text can be edited, and only when CanEdit
    ''' is True and that row's cell is a combo box cell. Every other column, and every column while
    ''' CanEdit is False, cancels the edit.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGrid_Gesamtbewertung.CellBeginEdit

        Dim Name As String = DataGrid_Gesamtbewertung.Columns(e.ColumnIndex).Name
        Dim DoNotEdit As Boolean = True
        If CanEdit = False Then
            e.Cancel = True
        Else

            If CanEdit = False Then
                e.Cancel = True
            Else
                Select Case Name
                    Case "Bewertung_Gutachterlich_Text"
                        Dim Row As DataGridViewRow = DataGrid_Gesamtbewertung.Rows(e.RowIndex)
                        If (TypeOf Row.Cells("Bewertung_Gutachterlich_Text") Is DataGridViewComboBoxCell) Then DoNotEdit = False

                        e.Cancel = DoNotEdit
                    Case Else
                        e.Cancel = True
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides whether a cell in the detail grid may be edited. Nothing is editable when CanEdit is
    ''' False or the row's ID_DataType comes out as 0. The value column and the two grade columns
    ''' follow the rules below, and every other column is cancelled.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGrid_Bewertungen.CellBeginEdit

        Dim Name As String = DataGrid_Bewertungen.Columns(e.ColumnIndex).Name
        Dim DoNotEdit As Boolean = True
        If CanEdit = False Then
            e.Cancel = True
        Else
            Dim Row As DataGridViewRow = DataGrid_Bewertungen.Rows(e.RowIndex)
            Select Case NZ(Row.Cells("ID_DataType").Value, 0)
                Case 0 'Keine Daten
                    e.Cancel = True
                Case Else
                    Select Case Name
                        Case "Wert_Grid"
                            ' Wert_Grid starts out editable, so a value cell that is not a text
                            ' box cell is edited without further checks.
                            DoNotEdit = False
                            If (TypeOf Row.Cells("Wert_Grid") Is DataGridViewTextBoxCell) Then

                                Select Case CType(NZ(Row.Cells("ID_DataType").Value, 0), eFFHDataType)
                                    Case eFFHDataType.DT_Integer, eFFHDataType.DT_Double, eFFHDataType.DT_Prozent
                                        ' Numeric and percent rows that already have a stored
                                        ' grade but no stored or shown value are locked unless the
                                        ' user has AllowEditFFHOrte. For example, Bewertung_DB 2
                                        ' with Wert_DB and Wert_Grid blank and without that right
                                        ' is cancelled, but with Wert_DB 5 the cell is editable.
                                        If Row.Cells("Bewertung_DB").Value > 0 AndAlso
                                           Row.Cells("Wert_DB").Value.ToString.Trim = "" AndAlso
                                           Row.Cells("Wert_Grid").Value.ToString.Trim = "" AndAlso
                                           _App.UserRights.AllowEditFFHOrte = False Then

                                            DoNotEdit = True
                                        End If
                                    Case eFFHDataType.DT_Keine_Eingabe
                                        DoNotEdit = True
                                End Select

                                ' The display suffix is removed before editing so the user sees
                                ' only the number, and CellEndEdit adds it back. For example,
                                ' '12,5 %' becomes '12,5', and with Einheit 'm' the text '30 m'
                                ' becomes '30'. Replace removes every occurrence of the unit text,
                                ' not only a trailing one.
                                If DoNotEdit = False Then
                                    Select Case CType(NZ(Row.Cells("ID_DataType").Value, 0), eFFHDataType)
                                        Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung
                                            Row.Cells("Wert_Grid").Value = NZ(Row.Cells("Wert_Grid").Value, "").ToString.Replace("%", "").Trim
                                        Case Else
                                            If NZ(Row.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                                Row.Cells("Wert_Grid").Value = NZ(Row.Cells("Wert_Grid").Value, "").ToString.Replace(NZ(Row.Cells("Einheit").Value, "").ToString.Trim, "").Trim
                                            End If
                                    End Select
                                End If
                            End If

                            e.Cancel = DoNotEdit
                        Case "Bewertung_Text"
                            Row = DataGrid_Bewertungen.Rows(e.RowIndex)
                            ' Grade columns are editable only where the row holds a combo box
                            ' cell, so rows without a grade list stay read-only.
                            If (TypeOf Row.Cells("Bewertung_Text") Is DataGridViewComboBoxCell) Then DoNotEdit = False

                            e.Cancel = DoNotEdit
                        Case "Bewertung_Gutachterlich_Text"
                            Row = DataGrid_Bewertungen.Rows(e.RowIndex)
                            If (TypeOf Row.Cells("Bewertung_Gutachterlich_Text") Is DataGridViewComboBoxCell) Then DoNotEdit = False

                            e.Cancel = DoNotEdit
                        Case Else
                            e.Cancel = True
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Maps the overall expert grade letter to its number in Bewertung_Gutachterlich_Grid: A gives
    ''' 1, B gives 2, C gives 3 and any other value, including a cleared choice, gives 0. The
    ''' overall grid is then restyled.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Gesamtbewertung.CellEndEdit
        Dim Name As String = DataGrid_Gesamtbewertung.Columns(e.ColumnIndex).Name
        Select Case Name
            Case "Bewertung_Gutachterlich_Text"
                Dim Row As DataGridViewRow = DataGrid_Gesamtbewertung.Rows(e.RowIndex)
                Select Case Row.Cells("Bewertung_Gutachterlich_Text").Value
                    Case "A"
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 1
                    Case "B"
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 2
                    Case "C"
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 3
                    Case Else
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 0
                End Select
                RefreshRowStyle(True)
                RefreshStatusBar()
        End Select
        ' This runs after an edit in any column of the overall grid, not only the grade column.
        RefreshGesamtbewertungen()
    End Sub

    ''' <summary>
    ''' Checks and reformats a detail cell after editing. Wert_Grid is handled by the row's data
    ''' type, and text that fails IsNumber falls back to the stored Wert_DB. Each handled column
    ''' restyles the detail grid, and the overall ratings are refreshed at the end in every case.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Bewertungen.CellEndEdit
        Dim Name As String = DataGrid_Bewertungen.Columns(e.ColumnIndex).Name
        Dim Row As DataGridViewRow
        Select Case Name
            Case "Wert_Grid"
                Row = DataGrid_Bewertungen.Rows(e.RowIndex)

                Select Case CType(NZ(Row.Cells("ID_DataType").Value, 0), eFFHDataType)
                    ' Rated numbers: invalid text restores both the stored value and the stored
                    ' grade. A cleared value resets the grade to 0 only when Grenze_A or Grenze_C
                    ' is above 0. A valid number gets its unit back, so '30' with Einheit 'm'
                    ' becomes '30 m'.
                    Case eFFHDataType.DT_Integer, eFFHDataType.DT_Double
                        If Not BaseClasses.clsGlobalFunctions.IsNumber(Row.Cells("Wert_Grid").Value) AndAlso Row.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                            Row.Cells("Bewertung_Grid").Value = Row.Cells("Bewertung_DB").Value
                        ElseIf Row.Cells("Wert_Grid").Value.ToString.Trim = "" Then
                            If Row.Cells("Grenze_A").Value > 0 OrElse Row.Cells("Grenze_C").Value > 0 Then Row.Cells("Bewertung_Grid").Value = 0
                        Else
                            If NZ(Row.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_Grid").Value & " " & NZ(Row.Cells("Einheit").Value, "").ToString.Trim
                            End If
                        End If
                    ' Unrated numbers get the same text checks, but Bewertung_Grid is never
                    ' touched and a blank value stays blank.
                    Case eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Prozent, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung
                        If Not BaseClasses.clsGlobalFunctions.IsNumber(Row.Cells("Wert_Grid").Value) AndAlso Row.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                        ElseIf Row.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            If NZ(Row.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_Grid").Value & " " & NZ(Row.Cells("Einheit").Value, "").ToString.Trim
                            End If
                        End If
                    ' Rated percentages: a cleared value sets the grade to 0. A number from 0 to
                    ' 100 is shown with ' %', so '45' becomes '45 %'. A number such as '120' or
                    ' '-3' is replaced by Wert_DB while the grade keeps its current value.
                    Case eFFHDataType.DT_Prozent
                        If Not BaseClasses.clsGlobalFunctions.IsNumber(Row.Cells("Wert_Grid").Value) AndAlso Row.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                            Row.Cells("Bewertung_Grid").Value = Row.Cells("Bewertung_DB").Value
                        ElseIf Row.Cells("Wert_Grid").Value.ToString.Trim = "" Then
                            Row.Cells("Bewertung_Grid").Value = 0
                        Else
                            ' The unrounded value is range-checked, and its text is kept as
                            ' entered.
                            If CDbl(Row.Cells("Wert_Grid").Value) > 100 Then
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                            ElseIf CDbl(Row.Cells("Wert_Grid").Value) < 0 Then
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                            Else
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_Grid").Value & " %"
                            End If
                        End If

                    ' Unrated percentages get the same 0 to 100 check and ' %' suffix without any
                    ' change to a grade, and a blank value stays blank.
                    Case eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung

                        If Not BaseClasses.clsGlobalFunctions.IsNumber(Row.Cells("Wert_Grid").Value) AndAlso Row.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                        ElseIf Row.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            If CDbl(Row.Cells("Wert_Grid").Value) > 100 Then
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                            ElseIf CDbl(Row.Cells("Wert_Grid").Value) < 0 Then
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_DB").Value
                            Else
                                Row.Cells("Wert_Grid").Value = Row.Cells("Wert_Grid").Value & " %"
                            End If
                        End If

                    ' Unrated text is changed only when Einheit reads 'Datum' after trimming, in
                    ' any letter case. Any other text stays as typed.
                    Case eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung

                        Dim Einheit As String = Row.Cells("Einheit").Value?.ToString.Trim.ToLower
                        Select Case Einheit
                            Case "Datum".ToLower
                                ' The entry is a comma-separated list of dates. Each part is kept,
                                ' trimmed, if IsDate accepts it and it is not later than today,
                                ' and parts that cannot be parsed or lie in the future are dropped
                                ' without a message. The survivors are rejoined with ', '. For
                                ' example, a past date, the word 'x' and a future date leave only
                                ' the past date, and if nothing survives the cell becomes an empty
                                ' string.
                                Dim Values() As String = Row.Cells("Wert_Grid").Value.ToString.Trim.Split(","c)
                                Dim sb As New StringBuilder
                                For Each V As String In Values
                                    If IsDate(V.Trim) Then
                                        If CDate(V.Trim) <= Now.Date Then
                                            If sb.Length > 0 Then sb.Append(", ")
                                            sb.Append(V.Trim)
                                        Else
                                            'Datum Fehlerhaft
                                        End If
                                    Else
                                        'Datum Fehlerhaft
                                    End If
                                Next
                                Row.Cells("Wert_Grid").Value = sb.ToString
                            Case Else
                        End Select

                End Select

                RefreshRowStyle(False)
                RefreshStatusBar()
            Case "Bewertung_Text"
                Row = DataGrid_Bewertungen.Rows(e.RowIndex)
                ' The letter chosen in the combo sets the numeric grade, A to 1, B to 2 and C to
                ' 3. Any other value, including an empty choice, sets 0.
                Select Case Row.Cells("Bewertung_Text").Value
                    Case "A"
                        Row.Cells("Bewertung_Grid").Value = 1
                    Case "B"
                        Row.Cells("Bewertung_Grid").Value = 2
                    Case "C"
                        Row.Cells("Bewertung_Grid").Value = 3
                    Case Else
                        Row.Cells("Bewertung_Grid").Value = 0
                End Select
                RefreshRowStyle(False)
                RefreshStatusBar()
            Case "Bewertung_Gutachterlich_Text"
                Row = DataGrid_Bewertungen.Rows(e.RowIndex)
                Select Case Row.Cells("Bewertung_Gutachterlich_Text").Value
                    Case "A"
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 1
                    Case "B"
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 2
                    Case "C"
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 3
                    Case Else
                        Row.Cells("Bewertung_Gutachterlich_Grid").Value = 0
                End Select
                RefreshRowStyle(False)
                RefreshStatusBar()
        End Select
        ' This runs for every edited column, including columns not handled above.
        RefreshGesamtbewertungen()
    End Sub

    ''' <summary>
    ''' Sets up the editing control each time a cell in the detail grid enters edit mode.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGrid_Bewertungen.EditingControlShowing
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            Dim Box As DataGridViewComboBoxEditingControl = CType(e.Control, DataGridViewComboBoxEditingControl)
            ' Widens the drop-down to the widest item, measured in the control's font on a screen
            ' Graphics that is disposed right after, so long grade texts are not cut off. An empty
            ' item list leaves the width as it is.
            If Box.Items.Count > 0 Then
                Dim g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Dim maxWid As Integer = 0

                For Each item As String In Box.Items
                    Dim tmp As Integer = g.MeasureString(item, Box.Font).ToSize.Width
                    If tmp > maxWid Then
                        maxWid = tmp
                    End If
                Next
                g.Dispose()
                Box.DropDownWidth = maxWid
            End If

            ' DataGridView reuses one editing control of each type across cells, so each handler
            ' is removed before it is added again. Without the removal, every edit would attach
            ' another copy and the handler would run several times per event.
            RemoveHandler Box.MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
            RemoveHandler Box.KeyDown, AddressOf ComboBoxEditingControl_KeyDown
            AddHandler Box.MouseWheel, New MouseEventHandler(AddressOf ComboBoxEditingControl_MouseWheel)
            AddHandler Box.KeyDown, New KeyEventHandler(AddressOf ComboBoxEditingControl_KeyDown)
        ElseIf TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim Box As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler Box.KeyPress, AddressOf TextBoxEditingControl_KeyPress
            AddHandler Box.KeyPress, New KeyPressEventHandler(AddressOf TextBoxEditingControl_KeyPress)
            ' The row's Einheit text is stored in the text box's Tag, where
            ' TextBoxEditingControl_KeyPress reads it from sender to recognise date entry.
            Box.Tag = DataGrid_Bewertungen.Rows(DataGrid_Bewertungen.CurrentCell.RowIndex).Cells("Einheit").Value?.ToString
        End If
    End Sub

    ''' <summary>
    ''' While the list is open, keys still pass, so the user can pick an item with the arrow keys.
    ''' </summary>
    Private Sub ComboBoxEditingControl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If TypeOf sender Is DataGridViewComboBoxEditingControl Then
            Dim cb As DataGridViewComboBoxEditingControl = CType(sender, DataGridViewComboBoxEditingControl)
            ' Catch any key press from the combobox which may change the selected value
            If Not cb.DroppedDown Then e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters typed characters by the data type read from the current cell's Tag, and lets every
    ''' key pass when that Tag gives no number. Backspace, Esc and Enter always pass so an edit can
    ''' be corrected, cancelled or committed.
    ''' </summary>
    Private Sub TextBoxEditingControl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If Not BaseClasses.clsGlobalFunctions.IsNumber(NZ(DataGrid_Bewertungen.CurrentCell.Tag, 0)) Then Exit Sub
        If Asc(e.KeyChar) = 8 Then 'Backspace
            e.Handled = False
        ElseIf Asc(e.KeyChar) = 27 Then 'Esc
            e.Handled = False
        ElseIf Asc(e.KeyChar) = 13 Then 'Enter
            e.Handled = False
        Else
            ' Integer types accept only the digits 0 to 9 (codes 48 to 57), so a minus sign (45)
            ' or a period (46) cannot be typed.
            Select Case CInt(NZ(DataGrid_Bewertungen.CurrentCell.Tag, 0))
                Case eFFHDataType.DT_Integer, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_ohne_Bewertung
                    If Asc(e.KeyChar) < 48 Then 'Not 0...9
                        e.Handled = True
                    ElseIf Asc(e.KeyChar) > 57 Then
                        e.Handled = True
                    End If
                ' Decimal and percent types also accept the comma (44) as decimal separator, while
                ' the period is rejected.
                Case eFFHDataType.DT_Double, eFFHDataType.DT_Prozent, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Prozent, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Prozent_ohne_Bewertung
                    If Asc(e.KeyChar) = 44 Then
                        e.Handled = False
                    ElseIf Asc(e.KeyChar) < 48 Then 'Not 0...9 oder Komma
                        e.Handled = True
                    ElseIf Asc(e.KeyChar) > 57 Then
                        e.Handled = True
                    End If
                ' Date text accepts control keys, digits, '.' and ','. Other text units and all
                ' other types are not filtered.
                Case eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_ohne_Bewertung
                    Dim Einheit As String = NZ(sender.tag, "").ToString.Trim.ToLower
                    Select Case Einheit
                        Case "Datum".ToLower
                            If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = ","c) Then e.Handled = True
                        Case Else

                    End Select
                Case Else

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Marks wheel events as handled so that rolling the wheel over the combo box does not step
    ''' through its items. The cast relies on WinForms raising MouseWheel with
    ''' HandledMouseEventArgs.
    ''' </summary>
    Private Sub ComboBoxEditingControl_MouseWheel(sender As Object, e As MouseEventArgs)
        Dim args As HandledMouseEventArgs = CType(e, HandledMouseEventArgs)
        args.Handled = True
    End Sub
End Class
