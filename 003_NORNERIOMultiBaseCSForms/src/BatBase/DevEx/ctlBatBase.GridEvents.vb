' Handles the user events of the ring-number editor: it checks ring numbers, switches records,
' sets which context-menu items are enabled, stores column and splitter settings, and formats grid
' cells and cell texts. Most handlers read or update the shared _Beringungen object and then call
' ReloadData, RefreshDetails and RefreshButtons in that order, so the grid, the details panel and
' the buttons show the newly loaded data. The visible column list is kept in the registry as a
' pipe-joined string under cRegistryName and "Columns". Both the column selector and RemoveColumn
' rewrite that string and then rebuild the grid. Flags such as _IsInit, _LoadInProgress and
' _SelectionInProgress block handlers from running during setup or bulk updates, and _HasChanged
' records edits.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Text
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.Core

Namespace BatBase.DevEx

    Partial Public Class ctlBatBase
        Inherits ctlBase


#Region "Spezialitäten der Ringnummer"

        ''' <summary>
        ''' Validates the typed ring number against the loaded record and the database, and may
        ''' switch to another record or rename the current one. ShowMessageIfOK is False when called
        ''' from Validating, so leaving the field does not pop up a "valid" notice, while the button
        ''' click does show it.
        ''' </summary>
        Private Sub CheckRingnummer(Optional ShowMessageIfOK As Boolean = True)
            Dim neueNummer As String = txtRingnummer.Value.Trim
            ' Wenn Neuanlage
            If _Beringungen.Beringung_GUID_Daten.Trim = "" Then
                ' A new record (empty GUID) may only take a free number. For example, if "AB1"
                ' already exists in the database and the record's stored number is not "AB1", the
                ' user is offered a switch to the existing record.
                If (BatBaseFunctions.ExistRingnummer(neueNummer) And _Beringungen.Ringnummer.Trim <> neueNummer) Then
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer bereits vorhanden",
                                                           "Die eingegebene Ringnummer ist bereits in der Datenbank vorhanden. Möchten Sie zu dieser Ringnummer wechseln?",
                                                           _App.Version.AppTitle, MessageBoxButtons.YesNo,
                                                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' Switching loads the other ring number into _Beringungen, then the grid,
                        ' the details and the buttons are refreshed in that order so all three
                        ' show the loaded record.
                        _Beringungen.Load_Ringnummer(neueNummer)
                        ReloadData(False)
                        RefreshDetails()
                        RefreshButtons()
                    End If
                    ' Focus goes back to the field whether or not the user switched.
                    txtRingnummer.Focus()
                Else
                    ' Ringnummer ist gültig
                    If ShowMessageIfOK Then clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer gültig", "Die eingegebene Ringnummer ist gültig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Else
                ' The comparison ignores case and surrounding spaces on the stored value, so a
                ' stored "ab1" against a typed "AB1" counts as unchanged and is reported as valid.
                If _Beringungen.Ringnummer.Trim.ToLower <> neueNummer.ToLower Then
                    ' Rinnummer wurde geändert
                    If _Beringungen.Beringung_GUID_Daten.Trim <> "" Or _Beringungen.HasWiederfunde Then
                        ' Es wurden Daten und/oder Wiederfunde gefunden
                        ' wenn noch keine Änderungen gemacht wurden nachfragen ob geändert werden kann
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer ändern?", "Sie beabsichtigen eine vorhandene Ringnummer zu ändern. Möchten Sie diesen Vorgang fortsetzen?",
                                                          _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                            ' Even after the user confirms the rename, a number that already
                            ' exists is not taken over; the user is offered a switch to that
                            ' record instead.
                            If BatBaseFunctions.ExistRingnummer(neueNummer) Then
                                If clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer bereits vorhanden",
                                                           "Die eingegebene Ringnummer ist bereits in der Datenbank vorhanden. Möchten Sie zu dieser Ringnummer wechseln?",
                                                           _App.Version.AppTitle, MessageBoxButtons.YesNo,
                                                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                    _Beringungen.Load_Ringnummer(neueNummer)
                                    ReloadData(False)
                                    RefreshDetails()
                                    RefreshButtons()
                                End If
                            Else
                                ' alles prima
                                If Not _Beringungen.ChangeRingnummer(neueNummer, False) Then
                                    ' ChangeRingnummer returns False when the rename fails. The
                                    ' data is reloaded afterwards in both cases, so the screen
                                    ' shows whatever number is actually stored.
                                    clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer nicht geändert", "Die Ringnummer konnte nicht geändert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                End If
                                ReloadData(False)
                                RefreshDetails()
                                RefreshButtons()
                            End If
                        Else
                            ' Wechsel ist zurückgenommen worden
                            ' alte Ringnummer wiedereinsetzen
                            txtRingnummer.Value = _Beringungen.Ringnummer.Trim
                        End If
                        ' When the user declines the rename, the stored number has been put back
                        ' into the field just before this line.
                        txtRingnummer.Focus()
                    End If
                Else
                    ' Ringnummer ist gültig
                    If ShowMessageIfOK Then clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer gültig", "Die eingegebene Ringnummer ist gültig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs the check with the confirmation message shown.
        ''' </summary>
        Private Sub txtRingnummer_Leave(sender As Object, e As EventArgs)
            CheckRingnummer()
        End Sub

        ''' <summary>
        ''' Button-triggered check, which also shows the "valid" message.
        ''' </summary>
        Private Sub cmdRingnummer_Click(sender As Object, e As EventArgs)
            CheckRingnummer()
        End Sub

#End Region

#Region "Fehler Beheben"

#Region "Contextmenu"

        ''' <summary>
        ''' Sets the ring-record context menu just before it opens, so the enabled states and
        ''' captions reflect the current record and card stack.
        ''' </summary>
        Private Sub ContextMenuBeringung_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Beringung.BeforePopup

            ' The e-mail, add-to-stack and literature entries need a saved record, which is
            ' recognised by a non-empty GUID.
            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_eMail_Beringer).Enabled = Beringung_GUID_Daten.Trim <> ""
            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_AddToStapel).Enabled = Beringung_GUID_Daten.Trim <> ""

            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_Literatur).Enabled = Beringung_GUID_Daten.Trim <> ""
            ' The stack entries work on the card stack shared through BatBaseKarten, so they are
            ' enabled only when at least one card is marked.
            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_PrintStapel).Enabled = BatBaseKarten.CountStapel > 0
            ' Stapeloperationen
            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_Karte_PDFFromStapel).Enabled = BatBaseKarten.CountStapel > 0
            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_Karte_ClearStapel).Enabled = BatBaseKarten.CountStapel > 0
            ' Stapel
            If BatBaseKarten.CountStapel > 0 Then
                ' The captions show the stack size. For example, with 3 marked cards the entry
                ' reads "Markierte Karten als PDF speichern (3)". With an empty stack, the plain
                ' caption is restored.
                _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_Karte_PDFFromStapel).Caption = "Markierte Karten als PDF speichern (" & BatBaseKarten.CountStapel & ")"
                _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_PrintStapel).Caption = "Markierte Karten zum Drucken öffnen (" & BatBaseKarten.CountStapel & ")"
            Else
                _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_Karte_PDFFromStapel).Caption = "Markierte Karten als PDF speichern"
                _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_PrintStapel).Caption = "Markierte Karten zum Drucken öffnen"
            End If

            ' Fundort
            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_ShowFlugstrecke).Enabled = False
            ' Both map entries are first disabled and then enabled below only if their data
            ' exists, so a state left over from an earlier popup never carries over.
            _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_ShowInMap).Enabled = False

            ' The flight route needs a positive distance, and the map view needs a ringing record.
            ' Without a loaded _Beringungen object, both entries stay disabled.
            If _Beringungen Is Nothing = False Then
                If _Beringungen.Flugstrecke_Laenge > 0 Then
                    _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_ShowFlugstrecke).Enabled = True
                End If
                If _Beringungen.HasBeringung Then
                    _MenuHelferBeringung.Eintrag(cMenu_Beringung_Karte_ShowInMap).Enabled = True
                End If
            End If

        End Sub

        ''' <summary>
        ''' Enables grid context-menu entries by selection count and edit rights each time the menu
        ''' opens.
        ''' </summary>
        Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet

            ' Wiederfunde
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_New).Enabled = txtRingnummer.Value.Trim <> "" And CanEdit()
            ' Actions on a single recapture (edit, duplicate, map, e-mail) require exactly one
            ' selected row. Actions that loop over rows (delete, add to stack, literature) accept
            ' any positive count.
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Edit).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Delete).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0 And CanEdit()
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Duplicate).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 And CanEdit()
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_ShowInMap).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1

            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_eMail_Finder).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_AddToStapel).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0

            ' The stack entries depend only on the shared card stack, not on the grid selection.
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_ClearStapel).Enabled = BatBaseKarten.CountStapel > 0
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel).Enabled = BatBaseKarten.CountStapel > 0
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_PrintStapel).Enabled = BatBaseKarten.CountStapel > 0

            If BatBaseKarten.CountStapel > 0 Then
                ' This uses the same count-in-caption scheme as the ringing menu, for example
                ' "(3)" when three cards are marked.
                _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel).Caption = "Markierte Karten als PDF speichern (" & BatBaseKarten.CountStapel & ")"
                _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_PrintStapel).Caption = "Markierte Karten zum Drucken öffnen (" & BatBaseKarten.CountStapel & ")"
            Else
                _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel).Caption = "Markierte Karten als PDF speichern"
                _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Karte_PrintStapel).Caption = "Markierte Karten zum Drucken öffnen"
            End If

            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Update_ZusatzData).Enabled = CanEdit()
            ' Moving recaptures to another ring number also needs the user right
            ' AllowEditBatBaseOrte, in addition to a selection and edit permission.
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Change_Ringnummer).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0 And _App.UserRights.AllowEditBatBaseOrte And CanEdit()
            _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Literatur).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0


        End Sub

#End Region

        ''' <summary>
        ''' Saves the checked columns from the column selector and rebuilds the grid with them.
        ''' </summary>
        Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick

            Dim oColumns As New List(Of String)
            Dim sb As New StringBuilder

            ' The result replaces the empty list created above.
            oColumns = _ColSelection.CheckedItems(False)

            ' The names are trimmed and joined with "|". For example, "Datum" and " Ort " become
            ' "Datum|Ort". RemoveColumn reads and writes the same format.
            For Each col As String In oColumns
                If sb.ToString = "" Then
                    sb.Append(col.ToString.Trim)
                Else
                    sb.Append("|" & col.ToString.Trim)
                End If
            Next

            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns",
                                                        sb.ToString)

            ' FillDataGrid(True) rebuilds the grid so the newly saved column list takes effect.
            FillDataGrid(True)

        End Sub

        ''' <summary>
        ''' Loads the details panel for the selected recapture or, with no selection, for the
        ''' ringing record itself. It skips the load when the panel already shows that record,
        ''' unless Force is set.
        ''' </summary>
        Private Sub RefreshDetails(Optional Force As Boolean = False)

            ' Nothing is loaded while the details panel is hidden. SplitGroupPanelCollapsed turns
            ' the panel back on when it is expanded again.
            If IsShowDetails = False Then Exit Sub

            Dim sID As String
            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then
                sID = Beringung_GUID_Daten
            Else
                sID = SelectedValues("GUID_Daten")
            End If

            ' The panel is reloaded only when the ring number (ignoring case and spaces) or the
            ' record GUID differs from what it currently shows, which avoids repeated loads on
            ' each selection event.
            If (Ringnummer.Trim.ToLower = CtlBatBaseDetails.Ringnummer.Trim.ToLower AndAlso
                GUID_Equal(sID, CtlBatBaseDetails.GUID_Daten)) = False OrElse Force = True Then
                CtlBatBaseDetails.LoadData(_Beringungen, sID)
            End If

        End Sub

        ''' <summary>
        ''' The editor's button shows the "valid" message when the check passes.
        ''' </summary>
        Private Sub txtRingnummer_ButtonClick() Handles txtRingnummer.ButtonClick
            CheckRingnummer()
        End Sub

        ''' <summary>
        ''' Validation runs the check silently on success. The event is never cancelled here, so
        ''' focus can still leave the field.
        ''' </summary>
        Private Sub txtRingnummer_Validating(sender As Object, e As CancelEventArgs) Handles txtRingnummer.Validating
            CheckRingnummer(False)
        End Sub

        ''' <summary>
        ''' Any edit in these detail fields marks the form as changed.
        ''' </summary>
        Private Sub Form_ValueChanged() Handles txtBeringer.ValueChanged,
                                                txtOrt.ValueChanged, txtArt.ValueChanged, txtAlter.ValueChanged, cboGeschlecht.ValueChanged, txtReproduktion.ValueChanged, txtQuartier.ValueChanged,
                                                txtHabitat.ValueChanged, txtBiotop.ValueChanged, txtZustand.ValueChanged, txtMasse.ValueChanged, txtUnterarmlaenge.ValueChanged,
                                                txtLange5Finger.ValueChanged, txtBemerkung.ValueChanged

            _HasChanged = True
        End Sub

        ''' <summary>
        ''' Forces the ring number to trimmed upper case while the user types. For example, " ab12"
        ''' becomes "AB12" and the caret is moved to position 4, the end of the text.
        ''' </summary>
        Private Sub txtRingnummer_ValueChanged() Handles txtRingnummer.ValueChanged
            ' Setting Value below raises this event again. On that second pass the value is
            ' already trimmed upper case, so this empty branch is taken and the recursion stops.
            If txtRingnummer.Value.Trim.ToUpper = txtRingnummer.Value Then
            Else
                txtRingnummer.Value = txtRingnummer.Value.Trim.ToUpper
                txtRingnummer.SelectText(txtRingnummer.Value.Length, 0)
            End If

            _HasChanged = True
        End Sub

        ''' <summary>
        ''' The card-sent field also counts as an edit.
        ''' </summary>
        Private Sub txtKarteGesendet_ValueChanged(Sender As Object) Handles txtKarteGesendet.ValueChanged
            _HasChanged = True
        End Sub

        ''' <summary>
        ''' Open combo dropdowns are closed when the control loses focus.
        ''' </summary>
        Private Sub ctlBatBase_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            CloseCombos()
        End Sub

#End Region

#Region "Grid, etc"

        ''' <summary>
        ''' Removes one column, matched without regard to case or spaces, from the stored column
        ''' list and rebuilds the grid if it was present. It returns True in every case.
        ''' </summary>
        Public Function RemoveColumn(ColumnName As String) As Boolean

            Dim sColumns As String
            Dim sMustRefresh As Boolean = False
            Dim sb As New StringBuilder

            ' The dataset's standard fields, joined with "|", serve as the default when no column
            ' setting has been saved yet.
            For Each col As String In _Beringungen.Dataset.StdFields
                If sb.ToString = "" Then
                    sb.Append(col.ToString.Trim)
                Else
                    sb.Append("|" & col.ToString.Trim)
                End If
            Next

            sColumns = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sb.ToString)

            sb.Clear()

            ' Empty entries are dropped while the list is rebuilt. For example, "Datum|Ort||Art"
            ' with "ort" removed becomes "Datum|Art".
            Dim clArr() As String = sColumns.Split("|"c)

            For Each col As String In clArr
                If col.Trim = "" Then

                ElseIf col.Trim.ToLower = ColumnName.Trim.ToLower Then
                    sMustRefresh = True
                Else
                    If sb.ToString = "" Then
                        sb.Append(col.ToString.Trim)
                    Else
                        sb.Append("|" & col.ToString.Trim)
                    End If
                End If
            Next

            ' When the name was not found, nothing is written and the grid is left unchanged.
            If sMustRefresh = True Then


                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns",
                                                            sb.ToString)

                FillDataGrid(True)
            End If

            Return True

        End Function

        ''' <summary>
        ''' The splitter position is saved only after initialisation, so positions set while the
        ''' layout is being built do not overwrite the stored value.
        ''' </summary>
        Private Sub SplitterMain_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitterMain.SplitterPositionChanged
            If _IsInit = True Then
                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.SplitterPosition)
            End If
        End Sub

        ''' <summary>
        ''' Keeps IsShowDetails in step with the splitter: a collapsed splitter hides the details,
        ''' and an expanded one shows them.
        ''' </summary>
        Private Sub SplitterMain_SplitGroupPanelCollapsed(sender As Object, e As DevExpress.XtraEditors.SplitGroupPanelCollapsedEventArgs) Handles SplitterMain.SplitGroupPanelCollapsed
            If _IsInit = False Then Exit Sub

            Dim bShow As Boolean = SplitterMain.Collapsed = False
            ' The property is written only when the value differs, so its setter does not run
            ' again for the same state.
            If bShow <> IsShowDetails Then
                IsShowDetails = bShow
            End If


        End Sub

        ''' <summary>
        ''' Triggered by the details panel: clears the ring-number filter, reapplies the filter and
        ''' asks the host to refresh its buttons.
        ''' </summary>
        Private Sub CtlBatBaseDetails_SetNewFilter() Handles CtlBatBaseDetails.SetNewFilter
            Filter_Ringnummer = ""
            ApplyFilter()
            RaiseEvent MustRefreshButtons()
        End Sub


#Region "MultiDataGrid"

#Region "Formating"

        ''' <summary>
        ''' Colours rows and sets display formats for each data cell. Header rows are left
        ''' untouched.
        ''' </summary>
        Private Sub GridGroupingControl_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren

            ' Allgemeine Formate z.B. Farben 

            ' Datumsformatierung global festlegen
            Dim sql As String
            If e.IstZeilenkopf = False Then

                ' A missing quality ID becomes 0 through NZ and falls into Case Else. IDs 1 and 3
                ' always turn the text red. Any other ID turns it red only when CountFehler is
                ' above 0, for example ID 2 with CountFehler 1.
                sql = NZ(e.Wert("ID_Qualitaet"), 0)
                If IsNumber(sql) = True Then
                    Select Case CInt(sql)
                        Case 1, 3
                            e.Textfarbe = Color.Red
                        Case Else
                            sql = NZ(e.Wert("CountFehler"), 0)
                            If IsNumber(sql) = True Then
                                If CInt(sql) > 0 Then
                                    e.Textfarbe = Color.Red
                                End If
                            End If
                    End Select

                End If


                Select Case e.Spaltenname
                    Case "Datum"
                        ' The date and birth columns show only the day. Any other Date-typed
                        ' column also shows the time of day.
                        e.Format = "dd/MM/yyyy"
                    Case "Geburt"
                        e.Format = "dd/MM/yyyy"
                    Case "wwZeitdifferenz"
                        ' Time differences and flight distances in both the plain and the "ww"
                        ' column variants are turned into text by shared helper functions.
                        e.Anzeigewert = _App.NetObjects.Functions.Zeitdifferenz_Text(e.Anzeigewert.ToString)
                    Case "Zeitdifferenz"
                        e.Anzeigewert = _App.NetObjects.Functions.Zeitdifferenz_Text(e.Anzeigewert.ToString)
                    Case "wwFlugstrecke"
                        e.Anzeigewert = _App.NetObjects.Functions.Flugstrecke_Text(e.Anzeigewert.ToString)
                    Case "Flugstrecke"
                        e.Anzeigewert = _App.NetObjects.Functions.Flugstrecke_Text(e.Anzeigewert.ToString)
                    Case Else
                        ' Wenn das Feld vom Typ Datumsfeld ist
                        If e.Spaltentyp Is GetType(Date) Then
                            e.Format = "dd/MM/yyyy HH:mm:ss"
                        End If
                End Select

            End If

        End Sub

        ''' <summary>
        ''' Forwards the grid's remove-column request so the registry setting is updated as well.
        ''' </summary>
        Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
            RemoveColumn(ColumnName)
        End Sub


        ''' <summary>
        ''' Selection changes are ignored while data is loading or a selection is being set, which
        ''' prevents detail loads and SelectionChanged events in the middle of an update.
        ''' </summary>
        Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged

            If _LoadInProgress = True Then Exit Sub
            If _SelectionInProgress = True Then Exit Sub

            RefreshDetails()
            RaiseEvent SelectionChanged()
        End Sub

        Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
            ShowColumnSelector()
        End Sub

        ''' <summary>
        ''' Opens the recapture editor on a left double-click over a data row. Header rows (negative
        ''' index) and empty selections are ignored.
        ''' </summary>
        Private Sub GridGroupingControl_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick

            If Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
            If RowIndex < 0 Then Exit Sub
            If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

            ' The GUID is taken from the first selected row (index 0) and normalised by
            ' FormatGUID_Std. A missing GUID ends the handler.
            Dim wfID As String = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Daten"), "").ToString)
            If wfID.Trim = "" Then Exit Sub
            Wiederfund_Edit(wfID)
        End Sub

        ''' <summary>
        ''' Passes the sort mode chosen in the details panel on to _Beringungen.
        ''' </summary>
        Private Sub CtlBatBaseDetails_SortModusChanged() Handles CtlBatBaseDetails.SortModusChanged
            _Beringungen.SetSortModus(CtlBatBaseDetails.Sort_Modus)
        End Sub

#End Region

#End Region

#Region "Zelleninhalt formatieren"

        ''' <summary>
        ''' Replaces the display text of data cells. Group headers keep their own text. Column names
        ''' are compared in lower case, so "Datum" also matches "datum".
        ''' </summary>
        Private Sub GridGroupingControl_ZelltextFormatieren(e As ZelltextEventArgs) Handles GridGroupingControl.ZelltextFormatieren

            If e.IstGruppenkopf = True Then Exit Sub

            Dim sql As String
            Dim dzs As Double
            Dim x As Double
            Dim y As Double
            Dim crd As clsFunctions.udtCoords

            Select Case e.Spaltenname.Trim.ToLower
                Case "Datum".ToLower
                    ' When no full date is stored, the text is built from month and year as
                    ' "Monat/Jahr", for example month 5 and year J give "5/J". A month of 0 or
                    ' empty shows the year alone.
                    If e.Rohwert Is DBNull.Value Then
                        sql = NZ(e.Wert("Jahr"), "")
                        If NZ(e.Wert("Monat"), "").ToString.Trim <> "" And NZ(e.Wert("Monat"), "").ToString.Trim <> "0" Then
                            sql = NZ(e.Wert("Monat"), "") & "/" & sql
                        End If
                        e.Anzeigetext = sql
                    End If

                Case "Uhrzeit".ToLower
                    sql = ""
                    ' The time column is derived from the Datum field and stays empty when that
                    ' field is not a date.
                    If IsDate(e.Wert("Datum")) = True Then
                        sql = CDate(e.Wert("Datum")).ToString("HH:mm")
                    End If
                    e.Anzeigetext = sql

                Case "Flugstrecke".ToLower, "wwFlugstrecke".ToLower
                    ' The stored distance is divided by 1000 and shown with up to four decimals,
                    ' for example 12345 becomes 12.345 km, with the decimal separator of the
                    ' current culture. Zero, negative or missing values show an empty cell.
                    dzs = CDbl_DE((NZ(e.Wert(e.Spaltenname), 0)))
                    If dzs > 0 Then
                        dzs /= 1000
                        e.Anzeigetext = dzs.ToString("0.####") & " km"
                    Else
                        e.Anzeigetext = ""
                    End If

                Case "Masse".ToLower
                    ' Mass is shown in grams, and zero or missing values are left blank.
                    dzs = CDbl_DE((NZ(e.Wert(e.Spaltenname), 0)))
                    If dzs > 0 Then
                        e.Anzeigetext = dzs.ToString("0.####") & " g"
                    Else
                        e.Anzeigetext = ""
                    End If

                Case "LenUnterarm".ToLower, "Len5Finger".ToLower, "LenDaumen".ToLower, "LenFluegel".ToLower _
                  , "LenTeilfeder".ToLower
                    ' All length measurements use the same rule: positive values are shown in
                    ' millimetres, anything else shows an empty cell.
                    dzs = CDbl_DE((NZ(e.Wert(e.Spaltenname), 0)))
                    If dzs > 0 Then
                        e.Anzeigetext = dzs.ToString("0.####") & " mm"
                    Else
                        e.Anzeigetext = ""
                    End If

                Case "x".ToLower
                    ' The displayed x and y are converted from the stored WGS84 pair by GetCoords,
                    ' so both columns come from the same source fields. The conversion runs again
                    ' for every cell.
                    x = CDbl_DE((NZ(e.Wert("xWGS84"), 0)))
                    y = CDbl_DE((NZ(e.Wert("yWGS84"), 0)))
                    crd = _App.NetObjects.Functions.GetCoords(_App, x, y)
                    e.Anzeigetext = crd.x

                Case "y".ToLower
                    x = CDbl_DE((NZ(e.Wert("xWGS84"), 0)))
                    y = CDbl_DE((NZ(e.Wert("yWGS84"), 0)))
                    crd = _App.NetObjects.Functions.GetCoords(_App, x, y)
                    e.Anzeigetext = crd.y

                Case "xWGS84".ToLower
                    ' The WGS84 columns pass the same stored pair through GetCoordsWGS84 instead
                    ' of GetCoords.
                    x = CDbl_DE((NZ(e.Wert("xWGS84"), 0)))
                    y = CDbl_DE((NZ(e.Wert("yWGS84"), 0)))
                    crd = _App.NetObjects.Functions.GetCoordsWGS84(_App, x, y)
                    e.Anzeigetext = crd.x

                Case "yWGS84".ToLower
                    x = CDbl_DE((NZ(e.Wert("xWGS84"), 0)))
                    y = CDbl_DE((NZ(e.Wert("yWGS84"), 0)))
                    crd = _App.NetObjects.Functions.GetCoordsWGS84(_App, x, y)
                    e.Anzeigetext = crd.y

            End Select

        End Sub

#End Region

#End Region

        ''' <summary>
        ''' Releases the cached map and column-selection dialogs when the control is disposed. The
        ''' ?. operator skips any dialog that was never created.
        ''' </summary>
        Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
            _Map?.Dispose()
            _ColSelection?.Dispose()

        End Sub

    End Class

End Namespace
