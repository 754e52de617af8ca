' Code-behind for the ratings grid: it checks and reformats values as cell edits finish, filters
' keystrokes while a cell is being edited, and keeps column widths in step with stored settings.
' When an edit ends, the row's ID_DataType picks the rule for Wert_Grid: invalid input falls back
' to Wert_DB, valid numbers get their unit or " %" appended, and date lists keep only dates up to
' today. Letter ratings are turned into numbers in the hidden grid columns. After that, row style,
' status bar and overall ratings are refreshed. EditingControlShowing attaches the key and wheel
' handlers to the editing controls, and it stores the row's Einheit in the text box Tag for the
' key filter to read.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsFFHLRT
Imports System.Windows.Forms

Partial Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl


#Region "DataGrid_Bewertungen Events"


    ''' <summary>
    ''' Runs after a cell edit is committed. Only Wert_Grid and the two letter-rating columns get
    ''' column-specific handling, but RefreshGesamtbewertungen runs at the end for every column.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Bewertungen.CellEndEdit
        Dim xRow As DataGridViewRow
        Dim ColName As String = DataGrid_Bewertungen.Columns(e.ColumnIndex).Name

        Dim xValues() As String
        Dim sEinheit As String
        ' Collects the accepted dates when Einheit is "Datum". It starts empty, so if no entry
        ' qualifies the cell is set to an empty string.
        Dim sDates As New StringBuilder

        Select Case ColName
            Case "Wert_Grid"
                xRow = DataGrid_Bewertungen.Rows(e.RowIndex)

                ' ID_DataType Wert_Grid Einheit Grenze_A Bewertung

                ' pruefung datentyp und zahlenwerte
                Select Case CType(NZ(xRow.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)

                    ' Numbers that carry a rating. Text that fails IsNumber restores both the
                    ' stored value and the stored rating, so a rejected entry cannot leave a stale
                    ' rating behind.
                    Case clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double ' alle zahlen
                        If Not IsNumber(xRow.Cells("Wert_Grid").Value) AndAlso xRow.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            ' unzulässige zeichen wurden geloescht
                            xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                            xRow.Cells("Bewertung_Grid").Value = xRow.Cells("Bewertung_DB").Value
                        ElseIf xRow.Cells("Wert_Grid").Value.ToString.Trim = "" Then
                            ' An empty value clears the rating to 0 only when Grenze_A or Grenze_C
                            ' is above zero. Otherwise the current rating stays as it is.
                            If xRow.Cells("Grenze_A").Value > 0 OrElse xRow.Cells("Grenze_C").Value > 0 Then
                                ' kein wert eingegeben und grenze A ist ein wert = eingabe ist nun erforderlich
                                xRow.Cells("Bewertung_Grid").Value = 0
                            End If
                        Else
                            ' wert mit einheit kombinieren
                            If NZ(xRow.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                ' The unit is appended after validation, e.g. "12" with Einheit
                                ' "m" becomes "12 m". A second edit therefore starts from text
                                ' that already contains the unit.
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_Grid").Value & " " & NZ(xRow.Cells("Einheit").Value, "").ToString.Trim
                            End If
                        End If


                    Case clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung

                        ' Same checks as above but without any rating cell. Invalid text only
                        ' restores Wert_DB, and an empty value is accepted as it is.
                        If Not IsNumber(xRow.Cells("Wert_Grid").Value) AndAlso xRow.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            ' unzulässige zeichen wurden geloescht
                            xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                        ElseIf xRow.Cells("Wert_Grid").Value.ToString.Trim = "" Then
                            ' muss hier kein wert eingegeben werden
                        Else
                            ' wert mit einheit kombinieren
                            If NZ(xRow.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_Grid").Value & " " & NZ(xRow.Cells("Einheit").Value, "").ToString.Trim
                            End If
                        End If

                    ' Percent values must lie between 0 and 100 inclusive. An empty entry resets
                    ' the rating to 0.
                    Case clsEnums.eFFHDataType.DT_Prozent

                        If Not IsNumber(xRow.Cells("Wert_Grid").Value) AndAlso xRow.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            ' unzulässige zeichen wurden geloescht
                            xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                            xRow.Cells("Bewertung_Grid").Value = xRow.Cells("Bewertung_DB").Value
                        ElseIf xRow.Cells("Wert_Grid").Value.ToString.Trim = "" Then
                            xRow.Cells("Bewertung_Grid").Value = 0
                        Else
                            ' Example: "120" or "-3" is replaced by Wert_DB, while "45" becomes
                            ' "45 %". CDbl is reached only after IsNumber accepted the text.
                            If CDbl(xRow.Cells("Wert_Grid").Value) > 100 Then
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                            ElseIf CDbl(xRow.Cells("Wert_Grid").Value) < 0 Then
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                            Else
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_Grid").Value & " %"
                            End If
                        End If

                    Case clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Double_ohne_Bewertung

                        If Not IsNumber(xRow.Cells("Wert_Grid").Value) AndAlso xRow.Cells("Wert_Grid").Value.ToString.Trim <> "" Then
                            ' unzulässige zeichen wurden geloescht
                            xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                        ElseIf xRow.Cells("Wert_Grid").Value.ToString.Trim = "" Then
                            ' muss hier kein wert eingegeben werden
                        Else
                            If CDbl(xRow.Cells("Wert_Grid").Value) > 100 Then
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                            ElseIf CDbl(xRow.Cells("Wert_Grid").Value) < 0 Then
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_DB").Value
                            Else
                                xRow.Cells("Wert_Grid").Value = xRow.Cells("Wert_Grid").Value & " %"
                            End If
                        End If

                    Case clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                         clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl

                        ' For text and selection types, only the unit "Datum" (compared without
                        ' case) triggers any processing. Any other unit leaves the entered text
                        ' untouched.
                        sEinheit = xRow.Cells("Einheit").Value?.ToString().Trim().ToLower()

                        If sEinheit = "Datum".ToLower Then
                            ' The cell may hold several dates separated by commas. Each entry is
                            ' trimmed and checked on its own.
                            xValues = xRow.Cells("Wert_Grid").Value.ToString.Trim.Split(",")
                            ' prüfen ob wert gültig ist
                            ' prüfen ob datum in der zukunft liegt
                            For Each xValue In xValues

                                If IsDate(xValue.Trim) Then
                                    ' Dates up to and including today are kept, while later dates
                                    ' and unparsable entries are dropped. Example: a past date, a
                                    ' future date and "abc" leave only the past date. Survivors
                                    ' are rejoined with ", ".
                                    If CDate(xValue.Trim) <= Now.Date Then
                                        If sDates.Length > 0 Then
                                            sDates.Append(", ")
                                        End If
                                        sDates.Append(xValue.Trim)
                                    End If
                                End If

                            Next
                            xRow.Cells("Wert_Grid").Value = sDates.ToString

                        End If
                End Select

                ' The row style and status bar are redrawn after every Wert_Grid edit, including
                ' edits where the value was reverted.
                RefreshRowStyle(False)
                RefreshStatusBar()

            Case "Bewertung_Text"

                xRow = DataGrid_Bewertungen.Rows(e.RowIndex)

                ' Letters map to numbers: A→1, B→2, C→3. Anything else, including an empty choice,
                ' gives 0.
                Select Case xRow.Cells("Bewertung_Text").Value
                    Case "A"
                        xRow.Cells("Bewertung_Grid").Value = 1
                    Case "B"
                        xRow.Cells("Bewertung_Grid").Value = 2
                    Case "C"
                        xRow.Cells("Bewertung_Grid").Value = 3
                    Case Else
                        xRow.Cells("Bewertung_Grid").Value = 0
                End Select

                RefreshRowStyle(False)
                RefreshStatusBar()

            Case "Bewertung_Gutachterlich_Text"

                xRow = DataGrid_Bewertungen.Rows(e.RowIndex)
                ' The expert rating uses the same A/B/C→1/2/3 mapping, and a null cell is treated
                ' as "" and so becomes 0.
                Select Case NZ(xRow.Cells("Bewertung_Gutachterlich_Text").Value, "")
                    Case "A"
                        xRow.Cells("Bewertung_Gutachterlich_Grid").Value = 1
                    Case "B"
                        xRow.Cells("Bewertung_Gutachterlich_Grid").Value = 2
                    Case "C"
                        xRow.Cells("Bewertung_Gutachterlich_Grid").Value = 3
                    Case Else
                        xRow.Cells("Bewertung_Gutachterlich_Grid").Value = 0
                End Select

                RefreshRowStyle(False)
                RefreshStatusBar()

        End Select

        ' The overall ratings are recalculated after each finished edit, whichever column it was
        ' in.
        RefreshGesamtbewertungen()

    End Sub

    ''' <summary>
    ''' The grid reuses its editing controls, so handlers are wired here each time a cell enters
    ''' edit mode.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGrid_Bewertungen.EditingControlShowing

        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then

            Dim cbo As DataGridViewComboBoxEditingControl = CType(e.Control, DataGridViewComboBoxEditingControl)

            ' Sizes the drop-down to the widest item, measured in the combo box's font, so long
            ' entries are not cut off.
            If cbo.Items.Count > 0 Then

                ' https://stackoverflow.com/questions/2169046/autosizing-the-dropdownwidth-of-a-combobox
                ' evtl. kann hier nur irgendwann die DropDownWidth initialisert werden ansonsten bekommt man bei mehreren Zellen eine DcrollBar
                Dim iTemp As Integer
                Dim iMaxWidth As Integer
                ' A screen Graphics object is used only for measuring text, and it is disposed
                ' once the loop ends.
                Dim g As Graphics = Graphics.FromHwnd(IntPtr.Zero)

                For Each _item As String In cbo.Items
                    iTemp = g.MeasureString(_item, cbo.Font).ToSize.Width
                    If iTemp > iMaxWidth Then iMaxWidth = iTemp
                Next
                g.Dispose()

                cbo.DropDownWidth = iMaxWidth

            End If
            ' Removing the handlers before adding them keeps a single subscription on a reused
            ' control. Without this, each edit would attach another copy and the handler would run
            ' several times per event.
            RemoveHandler cbo.MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
            RemoveHandler cbo.KeyDown, AddressOf ComboBoxEditingControl_KeyDown
            AddHandler cbo.MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
            AddHandler cbo.KeyDown, AddressOf ComboBoxEditingControl_KeyDown

        ElseIf TypeOf e.Control Is DataGridViewTextBoxEditingControl _
        Then

            Dim tb As DataGridViewTextBoxEditingControl
            tb = CType(e.Control, DataGridViewTextBoxEditingControl)

            RemoveHandler tb.KeyPress, AddressOf TextBoxEditingControl_KeyPress
            AddHandler tb.KeyPress, AddressOf TextBoxEditingControl_KeyPress
            ' Stores the current row's Einheit text on the text box.
            ' TextBoxEditingControl_KeyPress reads it from sender.tag to detect the "datum" unit.
            tb.Tag = DataGrid_Bewertungen.Rows(DataGrid_Bewertungen.CurrentCell.RowIndex).Cells("Einheit").Value?.ToString()

        End If

    End Sub

    ''' <summary>
    ''' Suppresses key handling while the list is closed, so keys such as the arrows do not change
    ''' the selected item. Once the list is open, keys work normally.
    ''' </summary>
    Private Sub ComboBoxEditingControl_KeyDown(sender As Object, e As KeyEventArgs)

        If TypeOf sender Is DataGridViewComboBoxEditingControl Then
            Dim xcbo As DataGridViewComboBoxEditingControl = CType(sender, DataGridViewComboBoxEditingControl)
            If xcbo.DroppedDown = False Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Filters typed characters according to the numeric data type held in the current cell's Tag.
    ''' </summary>
    Private Sub TextBoxEditingControl_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' If the cell Tag is not numeric, no filtering happens at all. A null Tag becomes 0 and
        ' passes this check.
        If (IsNumber(NZ(DataGrid_Bewertungen.CurrentCell.Tag, 0))) = False Then
            Exit Sub
        End If

        ' Backspace, Escape and Enter are always let through, so the user can still correct,
        ' cancel or commit input.
        If Asc(e.KeyChar) = Keys.Back Then
            e.Handled = False
        ElseIf Asc(e.KeyChar) = Keys.Escape Then
            e.Handled = False
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = False
        Else

            Select Case CInt(NZ(DataGrid_Bewertungen.CurrentCell.Tag, 0))

                Case clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung

                    ' Integer types accept only the character codes 48–57, which are the digits
                    ' '0' to '9'.
                    If Asc(e.KeyChar) < 48 Then
                        e.Handled = True
                    Else
                        If Asc(e.KeyChar) > 57 Then
                            e.Handled = True
                        Else
                        End If
                    End If

                Case clsEnums.eFFHDataType.DT_Double, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Prozent, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung

                    ' Decimal and percent types also accept code 44, the comma, as the decimal
                    ' separator. Every other non-digit is blocked.
                    If Asc(e.KeyChar) = 44 Then
                        e.Handled = False
                    Else
                        If Asc(e.KeyChar) < 48 Then
                            e.Handled = True
                        Else
                            If Asc(e.KeyChar) > 57 Then
                                e.Handled = True
                            Else
                            End If
                        End If
                    End If

                Case clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl

                    ' For text and selection types, input is limited only when the unit stored in
                    ' the text box Tag is "datum". Then digits, '.', ',' and control characters
                    ' are allowed, which matches the comma-separated date list checked in
                    ' CellEndEdit.
                    Select Case NZ(sender.tag, "").ToString.Trim.ToLower

                        Case "Datum".ToLower
                            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso
                                e.KeyChar <> "."c AndAlso Not (e.KeyChar = ","c) Then
                                e.Handled = True
                            Else
                            End If

                        Case Else
                    End Select

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Marks the wheel event as handled, so scrolling over a combo box in edit mode does not change
    ''' its value.
    ''' </summary>
    Private Sub ComboBoxEditingControl_MouseWheel(sender As Object, e As MouseEventArgs)

        Dim ex = CType(e, HandledMouseEventArgs) : ex.Handled = True

    End Sub

    ''' <summary>
    ''' Keeps the icon and letter-rating columns at fixed widths. Width changes to any other column
    ''' store the current fill weights of Wert_Grid and Kriterium.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGrid_Bewertungen.ColumnWidthChanged

        ' Width changes made while the grid is being built are ignored, so layout set during
        ' loading is neither forced nor written back.
        If _IsLoadingGrid Then
            Exit Sub
        End If

        ' Each fixed-width case exits right away, so resizing these columns never triggers the
        ' fill-weight save below.
        Select Case e.Column.Name
            Case "Img_Bundesland"
                e.Column.Width = 40
                Exit Sub

            Case "Img_Gutachterlich_Begruendung"
                e.Column.Width = 40
                Exit Sub

            Case "Img_Bemerkung"
                e.Column.Width = 40
                Exit Sub

            Case "Img_Status"
                e.Column.Width = 40
                Exit Sub

            Case "Bewertung_Text"
                e.Column.Width = 90
                Exit Sub

            Case "Bewertung_Gutachterlich_Text"
                e.Column.Width = 90
                Exit Sub

            Case Else
                ' Fill weights are stored as integers with a floor of 1. Example: 37.6 is saved as
                ' 38, and 0.5 is saved as 1.
                If DataGrid_Bewertungen.Columns("Wert_Grid") IsNot Nothing Then
                    If DataGrid_Bewertungen.Columns("Wert_Grid").FillWeight > 1 Then
                        ' spalten hier bei allen usern anpassen
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", CInt(DataGrid_Bewertungen.Columns("Wert_Grid").FillWeight))
                    Else
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", 1)
                    End If
                End If

                If DataGrid_Bewertungen.Columns("Kriterium") IsNot Nothing Then
                    If DataGrid_Bewertungen.Columns("Kriterium").FillWeight > 1 Then
                        ' spalten hier bei allen usern anpassen
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", CInt(DataGrid_Bewertungen.Columns("Kriterium").FillWeight))
                    Else
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", 1)
                    End If
                End If

        End Select


    End Sub

#End Region

End Class
