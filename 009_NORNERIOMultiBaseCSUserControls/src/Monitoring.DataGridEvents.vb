' Connects the standard monitoring grid and the extended grid to input checks, key filtering,
' write-back into the backing DataTables, and the control's buttons, context menus and file
' actions. When a cell starts editing, handlers are attached to the reused editing control, and
' Zahl rows have their unit stripped so only the bare number is edited. Key presses are filtered
' by column and data type, and CellValidating rejects changed non-numeric values. CellEndEdit then
' finds the DataRow with the same "Zeile" value and copies the cells into data-type-specific
' columns, or rebuilds the grid when no such row exists. State shared across handlers includes
' _DataTable, _DataTableExtented, _IsPainted, _IsLoadingGrid and CanEditBeobachtung.
Imports NORNERIO.MultiBaseCS.FileSystem
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Rebar

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl


#Region "Interne Klasse: Enum und Struktur"

#End Region

#Region "Klassereignisse"

#End Region

#Region "Control Ereignisse"

    ''' <summary>
    ''' Chooses which Eingabe columns must be numeric from the row's ID_Datentyp and checks only
    ''' while the current cell is being edited. A value passes if it is empty, equal to the cell's
    ''' current value after trimming, or accepted by IsNumber. Otherwise a message is shown and
    ''' e.Cancel keeps focus in the cell. Example: a stored "abc" left unchanged passes without a
    ''' message, while a newly typed "abc" is rejected.
    ''' </summary>
    Private Sub DataGridMonitoring_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridMonitoring.CellValidating
        Dim colName As String = DataGridMonitoring.Columns(e.ColumnIndex).Name
        Dim tRow As DataGridViewRow = DataGridMonitoring.Rows(e.RowIndex)

        'Nur validieren, wenn im EditMode!
        If Not DataGridMonitoring.CurrentCell.IsInEditMode Then Return

        ' An empty ID_Datentyp cell is turned into 0 before the conversion, so such a row only
        ' reaches a branch whose enum value is 0.
        Select Case CType(NZ(tRow.Cells("ID_Datentyp").Value, 0), BaseClasses.clsEnums.eMonitoringDataType)
            Case BaseClasses.clsEnums.eMonitoringDataType.Extended_Wolf_GangArt
                'Breite oder Länge, wenn sich der Inhalt verändert hat
                Select Case colName.Trim.ToLower
                    ' The column name is trimmed and lower-cased, and the literal is lower-cased
                    ' too, so the match ignores case and surrounding spaces.
                    Case "Eingabe_3".ToLower
                        ' Clearing the field is always allowed and produces no message.
                        If e.FormattedValue.ToString.Trim <> "" Then
                            ' Leaving the cell without changing the text skips the number check,
                            ' so an older non-numeric value does not trap the user in the cell.
                            If NZ(tRow.Cells("Eingabe_3").Value, "").ToString.Trim <> e.FormattedValue.ToString.Trim Then
                                If Not IsNumber(e.FormattedValue.ToString.Trim) Then
                                    MessageBox.Show("Keine gültige Angabe für Breite vorhanden." & vbNewLine & "Es können in diesem Feld nur Zahlenwerte verwendet werden.")
                                    e.Cancel = True
                                End If
                            End If
                        End If

                    Case "Eingabe_4".ToLower
                        If e.FormattedValue.ToString.Trim <> "" Then
                            If NZ(tRow.Cells("Eingabe_4").Value, "").ToString.Trim <> e.FormattedValue.ToString.Trim Then
                                If Not IsNumber(e.FormattedValue.ToString.Trim) Then
                                    MessageBox.Show("Keine gültige Angabe für Länge vorhanden." & vbNewLine & "Es können in diesem Feld nur Zahlenwerte verwendet werden.")
                                    e.Cancel = True
                                End If
                            End If
                        End If

                    Case Else

                End Select

            ' For Zahl rows only Eingabe_1 is checked, and the message names the row's Parameter
            ' text.
            Case BaseClasses.clsEnums.eMonitoringDataType.Zahl
                Select Case colName.Trim.ToLower
                    Case "Eingabe_1".ToLower
                        If e.FormattedValue.ToString.Trim <> "" Then
                            If NZ(tRow.Cells("Eingabe_1").Value, "").ToString.Trim <> e.FormattedValue.ToString.Trim Then
                                If Not IsNumber(e.FormattedValue.ToString.Trim) Then
                                    MessageBox.Show("Keine gültige Angabe für " & tRow.Cells("Parameter").Value & " vorhanden." & vbNewLine & "Es können in diesem Feld nur Zahlenwerte verwendet werden.")
                                    e.Cancel = True
                                End If
                            End If
                        End If

                    Case Else

                End Select


            ' These three data types keep a numeric remark in Eingabe_2, so only that column is
            ' checked for them.
            Case BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl,
                 BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl,
                 BaseClasses.clsEnums.eMonitoringDataType.JaNein_Bemerkung_Zahl

                Select Case colName.Trim.ToLower
                    Case "Eingabe_2".ToLower
                        If e.FormattedValue.ToString.Trim <> "" Then
                            If NZ(tRow.Cells("Eingabe_2").Value, "").ToString.Trim <> e.FormattedValue.ToString.Trim Then
                                If Not IsNumber(e.FormattedValue.ToString.Trim) Then
                                    MessageBox.Show("Keine gültige Angabe für die Bemerkung vorhanden." & vbNewLine & "Es können in diesem Feld nur Zahlenwerte verwendet werden.")
                                    e.Cancel = True
                                End If
                            End If
                        End If

                    Case Else

                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Button cells carry a signed number in their Tag, and nothing happens unless
    ''' CanEditBeobachtung is set. A positive Tag adds that parameter, a negative Tag removes the
    ''' parameter with the absolute value, and zero or non-numeric text does nothing. Example: Tag
    ''' "-7" calls RemoveParameter_Standard(7).
    ''' </summary>
    Private Sub DataGridMonitoring_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridMonitoring.CellContentClick
        Dim tRow As DataGridViewRow
        Dim tTag As String

        ' A click on the header text comes with row index -1 and has no row.
        If e.RowIndex < 0 Then Exit Sub
        tRow = DataGridMonitoring.Rows(e.RowIndex)

        ' Clicks on cells that are not button cells are ignored.
        If TypeOf tRow.Cells(e.ColumnIndex) Is DataGridViewButtonCell Then
            If CanEditBeobachtung Then
                tTag = tRow.Cells(e.ColumnIndex).Tag
                If IsNumber(tTag) Then
                    If CInt(tTag) > 0 Then
                        AddParameter_Standard(CInt(tTag))
                    ElseIf CInt(tTag) < 0 Then
                        RemoveParameter_Standard(CInt(tTag) * (-1))
                    End If
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same signed-Tag rule as the standard grid, but routed to AddParameter_Extended and
    ''' RemoveParameter_Extended.
    ''' </summary>
    Private Sub DataGridMonitoringExtended_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridMonitoringExtended.CellContentClick
        Dim tRow As DataGridViewRow
        Dim tTag As String

        ' A click on the header text comes with row index -1 and has no row.
        If e.RowIndex < 0 Then Exit Sub
        tRow = DataGridMonitoringExtended.Rows(e.RowIndex)

        If TypeOf tRow.Cells(e.ColumnIndex) Is DataGridViewButtonCell Then
            If CanEditBeobachtung Then
                tTag = tRow.Cells(e.ColumnIndex).Tag
                If IsNumber(tTag) Then
                    If CInt(tTag) > 0 Then
                        AddParameter_Extended(CInt(tTag))
                    ElseIf CInt(tTag) < 0 Then
                        RemoveParameter_Extended(CInt(tTag) * (-1))
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes an edited extended row back to _DataTableExtented by matching "Zeile". Only
    ''' Extended_Fischotter_Losung rows are written, and each Eingabe_1 to Eingabe_5 is copied to
    ''' ID_Data_1 to ID_Data_5 as an integer. An input that IsNumber rejects leaves that column's
    ''' previous value in place.
    ''' </summary>
    Private Sub DataGridMonitoringExtended_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridMonitoringExtended.CellEndEdit
        Dim tRow As DataGridViewRow
        Dim Beobachtung_DataRow As DataRow = Nothing
        Dim IDDatentyp As BaseClasses.clsEnums.eMonitoringDataType
        Dim found As Boolean = False

        ' Before the extended table is loaded, there is nothing to write back.
        If Me._DataTableExtented Is Nothing Then Exit Sub

        tRow = DataGridMonitoringExtended.Rows(e.RowIndex)

        IDDatentyp = NZ(tRow.Cells("ID_Datentyp").Value, 0)

        ' The linear search stops at the first match. A missing Zeile counts as 0 on both sides,
        ' so a grid row without Zeile matches the first data row whose Zeile is also empty or 0.
        For Each Beobachtung_DataRow In Me._DataTableExtented.Rows
            If NZ(tRow.Cells("Zeile").Value, 0) = NZ(Beobachtung_DataRow.Item("Zeile"), 0) Then
                found = True
                Exit For
            End If
        Next

        ' No matching data row means the grid and table disagree, so the grid is rebuilt and
        ' nothing is written.
        If found = False Then
            RefreshDataGrid(True)
            Exit Sub
        End If

        Select Case IDDatentyp
            Case BaseClasses.clsEnums.eMonitoringDataType.Extended_Fischotter_Losung

                If IsNumber(tRow.Cells("Eingabe_1").Value.ToString.Trim) Then Beobachtung_DataRow.Item("ID_Data_1") = CInt(tRow.Cells("Eingabe_1").Value.ToString.Trim)
                If IsNumber(tRow.Cells("Eingabe_2").Value.ToString.Trim) Then Beobachtung_DataRow.Item("ID_Data_2") = CInt(tRow.Cells("Eingabe_2").Value.ToString.Trim)
                If IsNumber(tRow.Cells("Eingabe_3").Value.ToString.Trim) Then Beobachtung_DataRow.Item("ID_Data_3") = CInt(tRow.Cells("Eingabe_3").Value.ToString.Trim)
                If IsNumber(tRow.Cells("Eingabe_4").Value.ToString.Trim) Then Beobachtung_DataRow.Item("ID_Data_4") = CInt(tRow.Cells("Eingabe_4").Value.ToString.Trim)
                If IsNumber(tRow.Cells("Eingabe_5").Value.ToString.Trim) Then Beobachtung_DataRow.Item("ID_Data_5") = CInt(tRow.Cells("Eingabe_5").Value.ToString.Trim)

        End Select
    End Sub

    ''' <summary>
    ''' Writes an edited standard grid row back to _DataTable. It uses the same Zeile lookup as the
    ''' extended grid and then maps the input cells into different columns depending on the row's
    ''' data type.
    ''' </summary>
    Private Sub DataGridMonitoring_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridMonitoring.CellEndEdit
        Dim tRow As DataGridViewRow
        Dim Beobachtung_DataRow As DataRow = Nothing
        Dim colName As String = DataGridMonitoring.Columns(e.ColumnIndex).Name
        Dim IDDatentyp As BaseClasses.clsEnums.eMonitoringDataType
        Dim found As Boolean = False
        Dim tStrVal As String
        Dim tStrEinheit As String

        If Me._DataTable Is Nothing Then Exit Sub

        tRow = DataGridMonitoring.Rows(e.RowIndex)

        IDDatentyp = NZ(tRow.Cells("ID_Datentyp").Value, 0)

        For Each Beobachtung_DataRow In Me._DataTable.Rows
            If NZ(tRow.Cells("Zeile").Value, 0) = NZ(Beobachtung_DataRow.Item("Zeile"), 0) Then
                found = True
                Exit For
            End If
        Next

        If found = False Then
            RefreshDataGrid(True)
            Exit Sub
        End If

        'Basis-Eingaben aktualisieren
        Select Case IDDatentyp
            ' For choice lists, Eingabe_1 holds the reference id written to ID_Referenz, and
            ' Eingabe_2 goes to Wert as text.
            Case BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach, BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Einfach, BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl, BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl
                Beobachtung_DataRow.Item("ID_Referenz") = tRow.Cells("Eingabe_1").Value.ToString.Trim
                Beobachtung_DataRow.Item("Wert") = tRow.Cells("Eingabe_2").Value.ToString.Trim

            ' The check cell text is mapped as follows: "1", "true" or "checked" gives 1; "0",
            ' "false" or "unchecked" gives 2; "2" or empty gives 0. Any other text leaves
            ' ID_Referenz as it was.
            Case BaseClasses.clsEnums.eMonitoringDataType.JaNein, BaseClasses.clsEnums.eMonitoringDataType.JaNein_Bemerkung_Zahl
                tStrVal = tRow.Cells("Eingabe_1").Value.ToString.Trim.ToLower
                If tStrVal = 1.ToString OrElse tStrVal = "true" OrElse tStrVal = "checked" Then
                    Beobachtung_DataRow.Item("ID_Referenz") = 1
                ElseIf tStrVal = 0.ToString OrElse tStrVal = "false" OrElse tStrVal = "unchecked" Then
                    Beobachtung_DataRow.Item("ID_Referenz") = 2
                ElseIf tStrVal = 2.ToString OrElse tStrVal = "" Then
                    Beobachtung_DataRow.Item("ID_Referenz") = 0
                End If
                Beobachtung_DataRow.Item("Wert") = tRow.Cells("Eingabe_2").Value.ToString.Trim


            ' The four inputs are stored as trimmed text in Data_1 to Data_4 without conversion;
            ' CellValidating has already checked Eingabe_3 and Eingabe_4.
            Case BaseClasses.clsEnums.eMonitoringDataType.Extended_Wolf_GangArt
                Beobachtung_DataRow.Item("Data_1") = tRow.Cells("Eingabe_1").Value.ToString.Trim
                Beobachtung_DataRow.Item("Data_2") = tRow.Cells("Eingabe_2").Value.ToString.Trim
                Beobachtung_DataRow.Item("Data_3") = tRow.Cells("Eingabe_3").Value.ToString.Trim
                Beobachtung_DataRow.Item("Data_4") = tRow.Cells("Eingabe_4").Value.ToString.Trim

            Case BaseClasses.clsEnums.eMonitoringDataType.Text
                Beobachtung_DataRow.Item("Wert") = tRow.Cells("Eingabe_1").Value.ToString.Trim

            ' The unit from Einheit is removed from the typed text without regard to case, and the
            ' rest goes to Wert_Long, with "0" used for anything non-numeric. Example: Einheit
            ' "cm" and input "12 CM" give "12" in Wert_Long and "12 cm" in the row's Eingabe_1.
            Case BaseClasses.clsEnums.eMonitoringDataType.Zahl
                tStrEinheit = tRow.Cells("Einheit").Value.ToString.Trim
                tStrVal = tRow.Cells("Eingabe_1").Value.ToString.Trim
                ' With no unit, the empty branch keeps the text exactly as typed.
                If tStrEinheit.Trim = "" Then
                ElseIf tStrVal.ToLower.Contains(tStrEinheit.Trim.ToLower) Then
                    tStrVal = tStrVal.ToLower.Replace(tStrEinheit.Trim.ToLower, "")
                End If
                tStrVal = tStrVal.Trim
                '--------------------------------------------------------------------------------------------------
                'Wenn es keine Nummer ist
                If Not IsNumber(tStrVal) Then tStrVal = "0"
                Beobachtung_DataRow.Item("Wert_Long") = tStrVal
                Beobachtung_DataRow.Item("Wert") = tRow.Cells("Eingabe_2").Value.ToString.Trim

                ' Zero or empty is shown as an empty Eingabe_1, so no bare "0 cm" appears.
                If tStrVal.Trim = "" Or tStrVal.Trim = "0" Then
                    Beobachtung_DataRow.Item("Eingabe_1") = ""
                Else
                    Beobachtung_DataRow.Item("Eingabe_1") = (tStrVal & " " & tStrEinheit).Trim
                End If

        End Select

    End Sub

    ''' <summary>
    ''' DataGridView reuses its editing controls, so the handlers are removed before being added to
    ''' avoid attaching them a second time.
    ''' </summary>
    Private Sub DataGridMonitoringExtended_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridMonitoringExtended.EditingControlShowing
        '-------------------------------------------------------------------------------------------
        'ComboBox: handle Events
        '-------------------------------------------------------------------------------------------->
        If TypeOf (e.Control) Is DataGridViewComboBoxEditingControl Then
            Dim combo As DataGridViewComboBoxEditingControl = e.Control
            RemoveHandler combo.MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
            RemoveHandler combo.KeyDown, AddressOf ComboBoxEditingControl_KeyDown
            AddHandler combo.MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
            AddHandler combo.KeyDown, AddressOf ComboBoxEditingControl_KeyDown
        End If
    End Sub

    ''' <summary>
    ''' Besides the combo box handling, this attaches the key filter to text editors. For Zahl rows
    ''' in Eingabe_1, the unit is stripped from the editor text so the user edits only the number,
    ''' and CellEndEdit appends the unit again.
    ''' </summary>
    Private Sub DataGridMonitoring_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridMonitoring.EditingControlShowing
        Dim tCombo As DataGridViewComboBoxEditingControl
        Dim tTextBoxCtrl As DataGridViewTextBoxEditingControl
        Dim tStrU As String = ""
        Dim tStrV As String = ""
        '-------------------------------------------------------------------------------------------
        'ComboBox: handle Events
        '-------------------------------------------------------------------------------------------->
        If TypeOf (e.Control) Is DataGridViewComboBoxEditingControl Then
            tCombo = e.Control
            RemoveHandler tCombo.MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
            RemoveHandler tCombo.KeyDown, AddressOf ComboBoxEditingControl_KeyDown
            AddHandler tCombo.MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
            AddHandler tCombo.KeyDown, AddressOf ComboBoxEditingControl_KeyDown

        ElseIf TypeOf (e.Control) Is DataGridViewTextBoxEditingControl Then
            tTextBoxCtrl = e.Control
            RemoveHandler tTextBoxCtrl.KeyPress, AddressOf TextBoxEditingControl_KeyPress
            AddHandler tTextBoxCtrl.KeyPress, AddressOf TextBoxEditingControl_KeyPress

            ' The event arguments carry no column, so the column of the current cell decides what
            ' happens.
            Select Case DataGridMonitoring.Columns(DataGridMonitoring.CurrentCell.ColumnIndex).Name.Trim.ToLower
                Case "Eingabe_1".Trim.ToLower
                    ' The raw cell value is compared with the enum member, so an empty data type
                    ' cell matches no case here.
                    Select Case DataGridMonitoring.CurrentRow.Cells("ID_Datentyp").Value
                        Case BaseClasses.clsEnums.eMonitoringDataType.Zahl
                            tStrU = NZ(DataGridMonitoring.CurrentRow.Cells("Einheit").Value, "").ToString.Trim
                            tStrV = tTextBoxCtrl.Text
                            If tStrU.Trim = "" Then
                            ElseIf tStrV.ToLower.Contains(tStrU.Trim.ToLower) Then
                                tStrV = tStrV.ToLower.Replace(tStrU.Trim.ToLower, "")
                            End If
                            tStrV = tStrV.Trim
                            tTextBoxCtrl.Text = tStrV
                    End Select

                Case Else

            End Select
        End If
    End Sub

    ''' <summary>
    ''' While the list is closed, every key-down is marked handled, not only the arrow keys.
    ''' </summary>
    Private Sub ComboBoxEditingControl_KeyDown(sender As Object, e As KeyEventArgs)
        'Wenn keine Dropdown-Anzeige sichtbar ist, soll sich der Inhalt des Comboboxfeldes beim Drücken der Pfeiltaste nicht verändern!

        If TypeOf sender Is DataGridViewComboBoxEditingControl Then
            Dim cb As DataGridViewComboBoxEditingControl = CType(sender, DataGridViewComboBoxEditingControl)
            If cb.DroppedDown = False Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restricts typing in numeric columns of the standard grid: a character passes only if
    ''' IsNumeric accepts it as a one-character string, or if it is Backspace. Example: '5' passes
    ''' and 'a' is blocked. Eingabe_1 is filtered for Zahl rows, and Eingabe_2 for the three
    ''' remark-number types.
    ''' </summary>
    Private Sub TextBoxEditingControl_KeyPress(sender As Object, e As KeyPressEventArgs)
        If TypeOf sender Is DataGridViewTextBoxEditingControl Then
            Select Case DataGridMonitoring.Columns(DataGridMonitoring.CurrentCell.ColumnIndex).Name.Trim.ToLower
                Case "Eingabe_1".Trim.ToLower
                    Select Case DataGridMonitoring.CurrentRow.Cells("ID_Datentyp").Value
                        Case BaseClasses.clsEnums.eMonitoringDataType.Zahl
                            If IsNumeric(e.KeyChar.ToString) Or e.KeyChar = ChrW(Keys.Back) Then e.Handled = False Else e.Handled = True
                    End Select

                Case "Eingabe_2".Trim.ToLower
                    Select Case DataGridMonitoring.CurrentRow.Cells("ID_Datentyp").Value
                        Case BaseClasses.clsEnums.eMonitoringDataType.JaNein_Bemerkung_Zahl,
                        BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl,
                        BaseClasses.clsEnums.eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl
                            If IsNumeric(e.KeyChar.ToString) Or e.KeyChar = ChrW(Keys.Back) Then e.Handled = False Else e.Handled = True
                    End Select

                ' Eingabe_3 and Eingabe_4 are filtered for every data type, not just
                ' Extended_Wolf_GangArt.
                Case "Eingabe_3".Trim.ToLower, "Eingabe_4".Trim.ToLower
                    If IsNumeric(e.KeyChar.ToString) Or e.KeyChar = ChrW(Keys.Back) Then e.Handled = False Else e.Handled = True

                Case Else
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Marking the wheel event handled stops the wheel from stepping through the combo box items;
    ''' the cast relies on the wheel event arriving as HandledMouseEventArgs.
    ''' </summary>
    Private Sub ComboBoxEditingControl_MouseWheel(sender As Object, e As MouseEventArgs)
        Dim MouseWheelArgs = CType(e, HandledMouseEventArgs)
        MouseWheelArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Saves the Parameter column's FillWeight to the registry whenever another column's width
    ''' changes outside grid loading. Resizes of Zeile and Eingabe_1 to Eingabe_4 are ignored. The
    ''' weight is rounded by CInt and raised to at least 1, for example 37.6 becomes 38 and 0.5
    ''' becomes 1.
    ''' </summary>
    Private Sub DataGridMonitoring_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridMonitoring.ColumnWidthChanged
        If _IsLoadingGrid Then Exit Sub

        Select Case e.Column.Name
            Case "Zeile", "Eingabe_1", "Eingabe_2", "Eingabe_3", "Eingabe_4"
                Exit Sub
        End Select

        If DataGridMonitoring.Columns("Parameter") IsNot Nothing Then
            If DataGridMonitoring.Columns("Parameter").FillWeight > 1 Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Parameter_FillWeight", CInt(DataGridMonitoring.Columns("Parameter").FillWeight))
            Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Parameter_FillWeight", 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The info area follows the first selected row and is cleared with Nothing when no row is
    ''' selected.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridMonitoring.SelectionChanged
        If DataGridMonitoring.SelectedRows.Count = 0 Then
            RefreshInfoData(Nothing)
            Exit Sub
        End If

        RefreshInfoData(DataGridMonitoring.SelectedRows(0))
    End Sub

    ''' <summary>
    ''' The grid is first filled on the first Paint after _IsPainted is false; setting the flag
    ''' before RefreshDataGrid keeps repaints during the refresh from loading it again.
    ''' </summary>
    Private Sub DataGridMonitoring_Paint(sender As Object, e As PaintEventArgs) Handles DataGridMonitoring.Paint
        If _IsPainted Then Exit Sub
        _IsPainted = True
        RefreshDataGrid(True)
    End Sub

    ''' <summary>
    ''' Each click flips IsShowParameterInfos, so the button works as an on/off switch.
    ''' </summary>
    Private Sub cmdParameterInfos_Click(sender As Object, e As System.EventArgs) Handles cmdParameterInfos.Click
        IsShowParameterInfos = Not IsShowParameterInfos
    End Sub

    ''' <summary>
    ''' Reloading is done by Cancel, which throws away the current edits.
    ''' </summary>
    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        Cancel()
    End Sub

    ''' <summary>
    ''' The delete item is enabled only when a row is selected and its CanDelete is non-zero, with
    ''' empty counting as 0. The count is checked first so SelectedRows(0) is never read on an empty
    ''' selection.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening
        Dim enableButton As Boolean = True

        If DataGridMonitoring.SelectedRows.Count = 0 Then enableButton = False
        If enableButton Then
            If NZ(DataGridMonitoring.SelectedRows(0).Cells("CanDelete").Value, 0) = 0 Then enableButton = False
        End If

        _ContextMenu_List.Items(cMenu_List_DeleteItem.ToString).Enabled = enableButton
    End Sub

    ''' <summary>
    ''' Same enable rule as the standard list, using the extended grid's selection and its own
    ''' delete item.
    ''' </summary>
    Private Sub _ContextMenu_List_Extened_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List_Extened.Opening
        Dim enableButton As Boolean = True

        If DataGridMonitoringExtended.SelectedRows.Count = 0 Then enableButton = False
        If enableButton Then
            If NZ(DataGridMonitoringExtended.SelectedRows(0).Cells("CanDelete").Value, 0) = 0 Then enableButton = False
        End If

        _ContextMenu_List_Extened.Items(cMenu_List_Extened_DeleteItem.ToString).Enabled = enableButton
    End Sub

    ''' <summary>
    ''' ShowDatensatz is raised only when GUID_Daten is not empty, leaving the navigation to whoever
    ''' handles the event.
    ''' </summary>
    Private Sub cmdGotoEinzeldatensatz_Click(sender As Object, e As EventArgs) Handles cmdGotoEinzeldatensatz.Click
        If GUID_Empty(GUID_Daten) Then Exit Sub
        RaiseEvent ShowDatensatz(GUID_Daten)
    End Sub

    ''' <summary>
    ''' A new clsControls instance is created on each mouse-down and given the sender and event
    ''' arguments.
    ''' </summary>
    Private Sub DataGridMonitoringExtended_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridMonitoringExtended.MouseDown
        Dim tControls As New NORNERIO.Standard.Components.clsControls
        tControls.SetMouseButtonSelection(sender, e)
    End Sub

    Private Sub DataGridMonitoring_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridMonitoring.MouseDown
        Dim tControls As New NORNERIO.Standard.Components.clsControls
        tControls.SetMouseButtonSelection(sender, e)
    End Sub

    ''' <summary>
    ''' Files can only be attached to a stored observation. A new observation is stored through
    ''' Store(True, meldung) after the user agrees, and a failed store shows meldung and stops
    ''' before FileViewer is called.
    ''' </summary>
    Private Sub cmdFiles_Add_Click(sender As Object, e As EventArgs) Handles cmdFiles_Add.Click
        Dim iNewItems As List(Of String) = Nothing
        Dim meldung As String = ""

        If Not CanEditBeobachtung Then Exit Sub

        If Beobachtung_IsNew Then
            'Neue Beobachtung: soll gespeichert werden?
            If MessageBox.Show("Um Dateien zu einer Beobachtung hinzuzufügen, müssen Sie die Beobachtung zuvor speichern." & vbNewLine & vbNewLine & "Möchten Sie diese Beobachtung jetzt speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            If Not Store(True, meldung) Then
                MessageBox.Show(meldung, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

        End If

        FileViewer.AddFiles(iNewItems)
    End Sub

    ''' <summary>
    ''' Follows the same edit and save-first rules as adding files before FileViewer.SelectFile is
    ''' called.
    ''' </summary>
    Private Sub cmdFiles_Select_Click(sender As Object, e As EventArgs) Handles cmdFiles_Select.Click
        Dim meldung As String = ""

        If Not CanEditBeobachtung Then Exit Sub

        If Beobachtung_IsNew Then
            'Neue Beobachtung: soll gespeichert werden?
            If MessageBox.Show("Um Dateien zu einer Beobachtung hinzuzufügen, müssen Sie die Beobachtung zuvor speichern." & vbNewLine & vbNewLine & "Möchten Sie diese Beobachtung jetzt speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            If Not Store(True, meldung) Then
                MessageBox.Show(meldung, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

        End If

        FileViewer.SelectFile()
    End Sub

    ''' <summary>
    ''' Unlike adding or selecting files, zipping checks neither CanEditBeobachtung nor whether the
    ''' observation is new.
    ''' </summary>
    Private Sub cmdFiles_SaveZip_Click(sender As Object, e As EventArgs) Handles cmdFiles_ZipFiles.Click
        FileViewer.SaveZip()
    End Sub


#End Region


End Class
