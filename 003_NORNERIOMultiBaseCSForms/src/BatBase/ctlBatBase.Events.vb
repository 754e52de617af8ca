' Handles the user-interface events of the ctlBatBase control. It enables and relabels
' context-menu entries from the grid selection, edit rights and the card stack count. It saves
' column widths, visible columns and the splitter position as form settings, and it keeps the
' details panel in step with the grid selection. Selection changes go through RefreshDetails,
' which reloads CtlBatBaseDetails only when the ring number or GUID_Daten differs, or when a
' reload is forced. Field edits set the shared _HasChanged flag, while _LoadInProgress,
' _SelectionInProgress, _IsInit and _IsLocked stop handlers from acting during loads,
' initialisation or locking.
Imports NORNERIO.Standard.Components
Imports System.ComponentModel
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Text
Imports Syncfusion.Windows.Forms.Grid

Namespace BatBase
Partial Public Class ctlBatBase
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

#End Region

#Region "Variables 2"

#End Region

#Region "Events"
#End Region

#Region "Constants"
    'Wiederfund-DataGrid-Kontextmenü


    'Beringungs-DataGrid-Kontextmenü
#End Region

#Region "Klasse"

    Private Sub cmdBeringungsdatum_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBeringungsdatum.Click
        ShowDatePicker()
    End Sub

    ''' <summary>
    ''' Runs each time this menu opens, so enabled states reflect the current record rather than the
    ''' state at load time. Single-record card actions need a Beringung_GUID_Daten that is not blank
    ''' after trimming. Stack actions need BatBaseKarten.CountStapel above zero.
    ''' </summary>
    Private Sub _ContextMenu_Beringung_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Beringung.Opening
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_eMail_Beringer.ToString).Enabled = (Beringung_GUID_Daten.Trim <> "")
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_AddToStapel.ToString).Enabled = (Beringung_GUID_Daten.Trim <> "")
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_Literatur.ToString).Enabled = (Beringung_GUID_Daten.Trim <> "")
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_PrintStapel.ToString).Enabled = (BatBaseKarten.CountStapel > 0)
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_Karte_PDFFromStapel.ToString).Enabled = (BatBaseKarten.CountStapel > 0)
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_Karte_ClearStapel.ToString).Enabled = (BatBaseKarten.CountStapel > 0)
        ' The stack count is appended to the labels, so with 3 marked cards the entry reads
        ' "Markierte Karten als PDF speichern (3)". With zero the plain text is restored, because
        ' otherwise the label would keep the count from an earlier opening.
        If BatBaseKarten.CountStapel > 0 Then
            _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_Karte_PDFFromStapel.ToString).Text = "Markierte Karten als PDF speichern (" & BatBaseKarten.CountStapel & ")"
            _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_PrintStapel.ToString).Text = "Markierte Karten zum Drucken öffnen (" & BatBaseKarten.CountStapel & ")"
        Else
            _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_Karte_PDFFromStapel.ToString).Text = "Markierte Karten als PDF speichern"
            _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_PrintStapel.ToString).Text = "Markierte Karten zum Drucken öffnen"
        End If
        ' Both map entries are disabled first and re-enabled only when _Beringungen exists. A
        ' missing record therefore leaves them off instead of keeping an earlier state. Flight
        ' route needs a positive Flugstrecke_Laenge, and the map view needs HasBeringung.
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_ShowFlugstrecke.ToString).Enabled = False
        _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_ShowInMap.ToString).Enabled = False
        If _Beringungen IsNot Nothing Then
            If _Beringungen.Flugstrecke_Laenge > 0 Then _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_ShowFlugstrecke.ToString).Enabled = True
            If _Beringungen.HasBeringung Then _ContextMenu_Beringung.Items.Item(cMenu_Beringung_Karte_ShowInMap.ToString).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Entries that act on one record (edit, duplicate, map, e-mail cards) need exactly one
    ''' selected record, while bulk entries (delete, add to stack, literature, change ring number)
    ''' need at least one. Entries that also check CanEdit stay off in read-only use, and "New"
    ''' additionally needs a non-blank ring number.
    ''' </summary>
    Private Sub _ContextMenu_DataGridView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_DataGridView.Opening
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_New.ToString).Enabled = (txtRingnummer.Value.Trim() <> "" And CanEdit)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Edit.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Delete.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0 And CanEdit)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Duplicate.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1 And CanEdit)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_ShowInMap.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_eMail_Finder.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_AddToStapel.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_ClearStapel.ToString).Enabled = (BatBaseKarten.CountStapel > 0)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel.ToString).Enabled = (BatBaseKarten.CountStapel > 0)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_PrintStapel.ToString).Enabled = (BatBaseKarten.CountStapel > 0)
        ' Stack entries follow the same count-based labelling as the ringing menu.
        If BatBaseKarten.CountStapel > 0 Then
            _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel.ToString).Text = "Markierte Karten als PDF speichern (" & BatBaseKarten.CountStapel & ")"
            _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_PrintStapel.ToString).Text = "Markierte Karten zum Drucken öffnen (" & BatBaseKarten.CountStapel & ")"
        Else
            _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel.ToString).Text = "Markierte Karten als PDF speichern"
            _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Karte_PrintStapel.ToString).Text = "Markierte Karten zum Drucken öffnen"
        End If
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Update_ZusatzData.ToString).Enabled = CanEdit
        ' Changing the ring number also needs the AllowEditBatBaseOrte user right on top of a
        ' selection and CanEdit.
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Change_Ringnummer.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0 And _App.UserRights.AllowEditBatBaseOrte And CanEdit)
        _ContextMenu_DataGridView.Items.Item(cMenu_DataGrid_Wiederfund_Literatur.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
    End Sub

    ''' <summary>
    ''' Saves the widths of all visible columns as one hashtable string under the form setting
    ''' "ColumnsWidth". The stored table is read first, so saved widths of columns that are not
    ''' currently visible survive the rewrite.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlResizingColumns(sender As Object, e As GridTableControlResizingColumnsEventArgs)
        Dim RegistryManager As New NORNERIO.Standard.BaseClasses.clsRegistry
        Dim RegistryString As String
        Dim HashC As Hashtable
        ' Left and Right bound the range of columns being resized.
        Dim ModelIdxLeft As Integer = e.Inner.Columns.Left
        Dim ModelIdxRight As Integer = e.Inner.Columns.Right

        ' Skipped while loading, so widths set by code while the grid fills are not saved as user
        ' choices.
        If _LoadInProgress Then Exit Sub

        Select Case e.Inner.Reason
            ' These reasons come from automatic or programmatic sizing. Only the remaining
            ' reasons, such as dragging a column edge, are saved.
            ' set aside: the grid's GridResizeCellsReason has no such member: Case GridResizeCellsReason.EnsureColumnVisible,
                 ' set aside: the grid's GridResizeCellsReason has no such member: GridResizeCellsReason.SelectMultipleRows,
                 ' set aside: the grid's GridResizeCellsReason has no such member: GridResizeCellsReason.ResizeMainCellDistance,
                 ' set aside: the grid's GridResizeCellsReason has no such member: GridResizeCellsReason.AutoFitColumns,
                 ' set aside: the grid's GridResizeCellsReason has no such member: GridResizeCellsReason.KeyboardResizeColumns,
                 ' set aside: the grid's GridResizeCellsReason has no such member: GridResizeCellsReason.ResetSizesToDefault
                'do nothing
            Case Else
                RegistryString = RegistryManager.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth", "")
                HashC = clsGlobalFunctions.StringToHashTable(RegistryString)

                Dim ColName As String
                Dim Width As Integer

                GridGroupingControl.TableModelIndex2TableIndex(0, ModelIdxLeft)
                GridGroupingControl.TableModelIndex2TableIndex(0, ModelIdxRight)
                ' Each visible index is mapped to a name through ColumnName and its descriptor
                ' width is read. That width is replaced by e.Inner.Width when the index lies
                ' within Left..Right. For example, resizing columns 2 to 3 to 80 stores 80 for
                ' both and keeps the current widths of the rest.
                For idx As Integer = 0 To GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                    ColName = Me.ColumnName(idx)
                    Width = GridGroupingControl.TableDescriptor.Columns(ColName).Width
                    If idx >= ModelIdxLeft And idx <= ModelIdxRight Then Width = e.Inner.Width
                    ' The key is removed before Add because Hashtable.Add throws on an existing
                    ' key.
                    If HashC.ContainsKey(ColName) Then HashC.Remove(ColName)
                    HashC.Add(ColName, Width)
                Next

                ' The whole table is written back as one string, replacing the earlier value.
                RegistryString = clsGlobalFunctions.HashtableToString(HashC)
                RegistryManager.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth", RegistryString)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the hovered cell's text as a tooltip, read from TableModel at the event's row and
    ''' column. The tooltip is switched off first, so moving onto an empty cell leaves no tip from
    ''' the previous cell.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellMouseHoverEnter(sender As Object, e As GridTableControlCellMouseEventArgs)
        Dim TableControl As GridTableControl = GridGroupingControl.TableControl
        Dim TT As String

        ToolTip.Active = False
        TT = clsGlobalFunctions.NZ(CType(GridGroupingControl.TableModel(e.Inner.RowIndex, e.Inner.ColIndex), GridStyleInfo).CellValue, "")
        If TT.Trim = "" Then Exit Sub
        If ToolTip IsNot Nothing Then
            If ToolTip.Active Then
                ToolTip.Active = False
            End If
        End If
        If TT.Trim <> "" Then
            ' The tip is attached to the whole table control rather than to one cell. It is
            ' therefore replaced on each hover enter and switched off on leave.
            ToolTip.SetToolTip(TableControl, TT)
            ToolTip.Active = True
        End If
    End Sub

    Private Sub GridGroupingControl_TableControlCellMouseHoverLeave(sender As Object, e As GridTableControlCellMouseEventArgs)
        ToolTip.Active = False
    End Sub

    ''' <summary>
    ''' Right-click makes the context menu act on the row under the mouse. An already selected
    ''' record keeps the existing multi-selection, so bulk entries still act on all selected
    ''' records. Otherwise the selection shrinks to the clicked record.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlMouseDown(sender As Object, e As GridTableControlMouseEventArgs)
        Dim Row As Integer
        Dim Col As Integer
        Dim Rec As Record

        Select Case e.Inner.Button
            Case MouseButtons.Right

                ' PointToRowCol turns the mouse location into a grid row, which then indexes
                ' DisplayElements to find the owning record.
                CType(GridGroupingControl.TableControl, GridControlBase).PointToRowCol(e.Inner.Location, Row, Col)
                Rec = e.TableControl.Table.DisplayElements(Row).ParentRecord
                If Rec IsNot Nothing Then
                    If Not (Rec.IsSelected) Then
                        GridGroupingControl.Table.SelectedRecords.Clear()
                        GridGroupingControl.Table.SelectedRecords.Add(Rec)
                    End If
                Else
                    ' Right-clicking where no record sits clears the selection, which disables the
                    ' single-record menu entries.
                    GridGroupingControl.Table.SelectedRecords.Clear()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Joins the checked column names, trimmed and separated by "|", and saves them under the form
    ''' setting "Columns"; checking Datum and Ort gives "Datum|Ort". The grid is then rebuilt with
    ''' FillDataGrid(True) so the choice takes effect. RemoveColumn reads and writes the same
    ''' format.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim Str As New StringBuilder
        Dim res As List(Of String)

        res = _ColSelection.CheckedItems(False)

        For Each xx As String In res
            If Str.ToString = "" Then
                Str.Append(xx.ToString.Trim)
            Else
                Str.Append("|" & xx.ToString.Trim)
            End If
        Next
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", Str.ToString)


        FillDataGrid(True)
    End Sub

    ''' <summary>
    ''' Does nothing while details are hidden. The details record is the first selected grid record,
    ''' or the ringing record's Beringung_GUID_Daten when nothing is selected.
    ''' </summary>
    Private Sub RefreshDetails(Optional ByVal Force As Boolean = False)
        If Not IsShowDetails Then Exit Sub
        Dim GUID_Daten As String

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
            GUID_Daten = Beringung_GUID_Daten
        Else
            GUID_Daten = GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString
        End If

        ' Ring numbers are compared trimmed and case-insensitively, and GUIDs through GUID_Equal;
        ' Force skips the check. Selecting a different record of the same ring changes GUID_Daten
        ' and reloads, while reselecting the shown record does nothing.
        If Not (Ringnummer.Trim.ToLower = CtlBatBaseDetails.Ringnummer.Trim.ToLower AndAlso clsGlobalFunctions.GUID_Equal(GUID_Daten, CtlBatBaseDetails.GUID_Daten)) Or Force Then

            CtlBatBaseDetails.LoadData(_Beringungen, GUID_Daten)
        End If
    End Sub

    ''' <summary>
    ''' The button calls CheckRingnummer with True, and leaving the field calls it with False. The
    ''' validating handler never sets e.Cancel, so focus can always leave the field.
    ''' </summary>
    Private Sub txtRingnummer_ButtonClick() Handles txtRingnummer.ButtonClick
        CheckRingnummer(True)
    End Sub

    Private Sub txtRingnummer_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtRingnummer.Validating
        CheckRingnummer(False)
    End Sub

    ''' <summary>
    ''' Any edit of these fields marks the record as changed; no handler here resets _HasChanged.
    ''' </summary>
    Private Sub Form_ValueChanged() Handles txtArt.ValueChanged, txtLange5Finger.ValueChanged,
                txtUnterarmlaenge.ValueChanged, txtMasse.ValueChanged, txtOrt.ValueChanged,
                txtAlter.ValueChanged, cboGeschlecht.ValueChanged, txtReproduktion.ValueChanged,
                txtZustand.ValueChanged, txtQuartier.ValueChanged, txtHabitat.ValueChanged,
                txtBeringer.ValueChanged, txtBemerkung.ValueChanged, txtBiotop.ValueChanged
        _HasChanged = True
    End Sub

    ''' <summary>
    ''' Normalises the ring number to trimmed upper case while typing, so " ab12" becomes "AB12".
    ''' Assigning Value raises this event again, but the second pass finds the value already
    ''' normalised and stops.
    ''' </summary>
    Private Sub txtRingnummer_ValueChanged() Handles txtRingnummer.ValueChanged
        If txtRingnummer.Value.Trim.ToUpper <> txtRingnummer.Value Then
            txtRingnummer.Value = txtRingnummer.Value.Trim.ToUpper
            ' The caret goes after the last character so typing continues at the end of the
            ' rewritten text.
            txtRingnummer.SelectText(txtRingnummer.Value.Length, 0)
        End If

        _HasChanged = True
    End Sub


    Private Sub chkKarteGesendet_CheckedChanged(sender As Object, e As EventArgs) Handles chkKarteGesendet.CheckedChanged
        _HasChanged = True
    End Sub

    ''' <summary>
    ''' While the control is locked the date menu is cancelled, so the date cannot be changed
    ''' through it.
    ''' </summary>
    Private Sub _ContextMenu_Beringungsdatum_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Beringungsdatum.Opening
        If _IsLocked Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ctlBatBase_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        CloseCombos()
    End Sub

#End Region

#Region "General Subs"
    ''' <summary>
    ''' Overloads hides the inherited parameterless Dispose. The grid is unbound first, then the
    ''' dataset is reset and the _Beringungen reference dropped. The edit form is disposed only if
    ''' it exists, because the ?. skips Nothing.
    ''' </summary>
    Public Overloads Sub Dispose()
        GridGroupingControl.DataSource = Nothing
        If _Beringungen.Dataset.Dataset IsNot Nothing Then _Beringungen.Dataset.ResetDataset()
        _Beringungen = Nothing
        _frmEditBatBaseWiederfund?.Dispose()
        _frmEditBatBaseWiederfund = Nothing
    End Sub

    Private Sub cmdAddWiederfund_Click(sender As Object, e As EventArgs) Handles cmdAddWiederfund.Click
        Wiederfund_Add(txtRingnummer.Value.Trim, 0, 0)
    End Sub

    Private Sub cmdShowInMapBeringung_Click(sender As Object, e As EventArgs) Handles cmdShowInMapBeringung.Click
        ' Same condition that enables the map entry in the ringing menu.
        If Not _Beringungen.HasBeringung Then Exit Sub
        ShowInMap_Beringung()
    End Sub


    Private Sub cmdShowInMapFlugstrecke_Click(sender As Object, e As EventArgs) Handles cmdShowInMapFlugstrecke.Click
        ' Zero flight distance means there is no route to show; the same positive length enables
        ' the menu entry.
        If _Beringungen.Flugstrecke_Laenge = 0 Then Exit Sub
        ShowInMap_Flugstrecke()
    End Sub

    Private Sub cmdColumnSelector_Click(sender As Object, e As EventArgs) Handles cmdColumnSelector.Click
        ShowColumnSelector()
    End Sub

    Private Sub cmdDatenpflege_Click(sender As Object, e As EventArgs) Handles cmdDatenpflege.Click
        UpdateZusatzData()
    End Sub

    ''' <summary>
    ''' The list is rebuilt first, so RefreshDetails then reloads details only if the selection now
    ''' points to a different record.
    ''' </summary>
    Private Sub cmdReloadList_Click(sender As Object, e As EventArgs) Handles cmdReloadList.Click
        FillDataGrid(True)
        RefreshDetails(False)
    End Sub


    ''' <summary>
    ''' Removes a column from the saved "Columns" list and rebuilds the grid only when a match was
    ''' found; it returns True either way. Matching ignores case and surrounding blanks, removes
    ''' every matching entry, and drops empty entries. For example, "Datum|Ort|Art" minus "ort"
    ''' saves "Datum|Art".
    ''' </summary>
    Public Function RemoveColumn(ByVal ColumnName As String) As Boolean
        Dim Columns As String
        Dim res As String
        Dim lst As StringBuilder
        Dim ListofFields() As String
        Dim Found As Boolean = False

        lst = New StringBuilder
        For Each item As String In _Beringungen.Dataset.StdFields
            If lst.ToString = "" Then
                lst.Append(item.ToString.Trim)
            Else
                lst.Append("|" & item.ToString.Trim)
            End If
        Next

        ' When no list is saved yet, the dataset's StdFields joined by "|" act as the default, so
        ' the first removal starts from the standard columns.
        res = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", lst.ToString)
        lst.Clear()

        ListofFields = res.Split(CType("|", Char))
        For Each item As String In ListofFields
            If item.Trim = "" Then Continue For

            If item.Trim.ToLower = ColumnName.Trim.ToLower Then
                Found = True
                Continue For
            End If

            If lst.ToString = "" Then
                lst.Append(item.ToString.Trim)
            Else
                lst.Append("|" & item.ToString.Trim)
            End If
        Next

        If Found Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", lst.ToString)
            FillDataGrid(True)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves SplitterMain.Width minus SplitterDistance, the space from the splitter to the right
    ''' edge; width 1000 and distance 700 store 300. Moves before _IsInit is set are not saved.
    ''' </summary>
    Private Sub SplitterMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterMain.SplitterMoved
        If _IsInit Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(SplitterMain.Width - SplitterMain.SplitterDistance))
        End If
    End Sub

    ''' <summary>
    ''' Clears the ring-number filter, reapplies filtering and asks the container to refresh its
    ''' buttons.
    ''' </summary>
    Private Sub CtlBatBaseDetails_SetNewFilter() Handles CtlBatBaseDetails.SetNewFilter
        Filter_Ringnummer = ""
        ApplyFilter()
        RaiseEvent MustRefreshButtons()
    End Sub

    ''' <summary>
    ''' Styles record cells only; cells with no parent record exit at once. Text turns red when
    ''' ID_Qualitaet is 1 or 3, or otherwise when CountFehler is above 0. ID_Qualitaet 2 with
    ''' CountFehler 4 is red, while 2 with 0 keeps the default colour.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim Dat_GUID As String
        Dim Farbe As Color = e.Style.TextColor
        Dim Rec As GridRecord

        Rec = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)

        If Rec Is Nothing Then Exit Sub

        If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell _
            OrElse e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then

            Dat_GUID = clsGlobalFunctions.NZ(Rec.Item("ID_Qualitaet"), 0)
            ' IsNumber guards each CInt, so non-numeric values leave the colour unchanged.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Dat_GUID) Then
                Select Case CInt(Dat_GUID)
                    Case 1, 3
                        Farbe = Color.Red
                    Case Else
                        Dat_GUID = clsGlobalFunctions.NZ(Rec.Item("CountFehler"), 0)
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Dat_GUID) Then If CInt(Dat_GUID) > 0 Then Farbe = Color.Red
                End Select
            End If

            ' Datum and Geburt show the date only. Time difference and flight distance columns,
            ' with and without the "ww" prefix, are converted to display text by the shared
            ' functions.
            Select Case e.TableCellIdentity.Column.Name
                Case "Datum"
                    e.Style.Format = "dd/MM/yyyy"
                Case "Geburt"
                    e.Style.Format = "dd/MM/yyyy"
                Case "wwZeitdifferenz"
                    e.Style.CellValue = _App.NetObjects.Functions.Zeitdifferenz_Text(e.Style.CellValue.ToString)
                Case "Zeitdifferenz"
                    e.Style.CellValue = _App.NetObjects.Functions.Zeitdifferenz_Text(e.Style.CellValue.ToString)
                Case "wwFlugstrecke"
                    e.Style.CellValue = _App.NetObjects.Functions.Flugstrecke_Text(e.Style.CellValue.ToString)
                Case "Flugstrecke"
                    e.Style.CellValue = _App.NetObjects.Functions.Flugstrecke_Text(e.Style.CellValue.ToString)
                Case Else
                    ' Other date columns show the time on a 24-hour clock.
                    If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is Type.GetType("System.DateTime") Then
                        e.Style.Format = "dd/MM/yyyy HH:mm:ss"
                    End If
            End Select
            ' The colour is applied after formatting, and Handled marks the style as set for this
            ' cell.
            e.Style.TextColor = Farbe
            e.Handled = True
        End If
    End Sub

    Private Sub GridGroupingControl_RemoveColumn(ByVal ColumnName As String) Handles GridGroupingControl.RemoveColumn
        RemoveColumn(ColumnName)
    End Sub

    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        ' Programmatic loads and selections set these flags, so they neither reload details nor
        ' raise SelectionChanged at each step.
        If _LoadInProgress Then Exit Sub
        If _SelectionInProgress Then Exit Sub
        RefreshDetails(False)
        RaiseEvent SelectionChanged()
    End Sub

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    ''' <summary>
    ''' Only a left double-click opens the record for editing. Row indexes below 2 are ignored, so
    ''' clicks above the first record do nothing.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDoubleClick(ByVal sender As Object, ByVal e As GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick
        Dim row As Integer
        Dim GUID_Daten As String

        If e.Inner.MouseEventArgs.Button = Windows.Forms.MouseButtons.Left Then

            row = e.Inner.RowIndex - 2
            If row < 0 Then Exit Sub

            ' The record opened is the first selected one, formatted by FormatGUID_Std; a blank
            ' GUID stops here.
            GUID_Daten = clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords.Item(0).Record.GetData().Item("GUID_Daten").ToString)
            If GUID_Daten.Trim = "" Then Exit Sub
            Wiederfund_Edit(GUID_Daten)
        End If

    End Sub

    Private Sub CtlBatBaseDetails_SortModusChanged() Handles CtlBatBaseDetails.SortModusChanged
        ' Passes the sort mode chosen in the details panel on to _Beringungen.
        _Beringungen.SetSortModus(CtlBatBaseDetails.Sort_Modus)
    End Sub

#End Region


End Class
End Namespace
