' Loads, stores, copies, deletes and regroups the observation record held in _Beobachtung, and
' drives the detail-info grid and several button and key handlers. Adding, copying, cancelling and
' reloading after a store all go through LoadData. LoadData first stores the shown record through
' StoreData unless told not to, then builds a new clsBeobachtung, applies defaults or copied
' values, and refreshes the form while _LoadInProgress is set. SetGroup stores the record before
' it writes the group GUID. The grid buttons set DetailModus before RefreshDetailInfos reads it.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' The parts of the observation form that its other files and 003's ctlEingabe call but that no
''' file of the form holds: loading a record, the public record commands, the detail-info grid
''' and the handlers of the designer's buttons. Written from their callers and names.
''' </summary>
Partial Public Class Beobachtung

    ''' <summary>
    ''' Saves the shown record (unless CancelSave), then shows an empty form, a new record with
    ''' defaults, a copy of the shown record or the record GUID_Daten.
    ''' </summary>
    Private Sub LoadData(ByVal GUID_Daten As String,
                         Optional Force As Boolean = False,
                         Optional CancelSave As Boolean = False,
                         Optional New_ID_Kategorie As Integer = 0,
                         Optional New_ID_Gruppe As Integer = 0,
                         Optional New_ID_SpezielleGruppe As Integer = 0,
                         Optional New_ID_Art As Integer = 0,
                         Optional New_GUID_Ort As String = "",
                         Optional CopyData As Boolean = False,
                         Optional ReloadCombos As Boolean = False)
        ' StoreData fills ErrorMsg, and a handler of ShowMessageSaveError can set DoContinue to
        ' True to go on after a failed save.
        Dim ErrorMsg As String = ""
        Dim DoContinue As Boolean = False

        ' A copy needs a source record, so without one the call is treated as an empty-form or
        ' plain load request.
        If _Beobachtung Is Nothing Then CopyData = False

        If _Beobachtung IsNot Nothing Then
            ' Asking again for the record already shown does nothing unless Force is set. The
            ' non-empty test means a new unsaved record, whose GUID is empty, is never skipped
            ' this way.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Daten, GUID_Daten) AndAlso _Beobachtung.GUID_Daten.Trim <> "" AndAlso Not Force Then Exit Sub
            ' CancelSave skips the store entirely. Without it, a failed store stops the load
            ' unless the event handler sets DoContinue, so the unsaved edits stay on screen.
            If Not CancelSave AndAlso Not StoreData(False, ErrorMsg) Then
                RaiseEvent ShowMessageSaveError(ErrorMsg, DoContinue)
                If Not DoContinue Then Exit Sub
            End If
        End If

        ' The flag stays True while the fields are refilled and is cleared before
        ' BeobachtungChanged is raised.
        _LoadInProgress = True
        CloseCombos()

        ' The form is emptied only when there is no GUID, no category, no species and no copy. A
        ' group ID alone still empties it. For example, cancelling a new record with no previous
        ' record passes "" here.
        If GUID_Daten.Trim = "" AndAlso New_ID_Kategorie = 0 AndAlso New_ID_Art = 0 AndAlso Not CopyData Then
            _Beobachtung = Nothing
            _HeaderText = ""
        Else
            If CopyData Then
                ' The copy takes category, species and place from the shown record.
                ' Beobachtung_Copy passes an empty GUID, so a new record receives them.
                New_ID_Kategorie = _Beobachtung.ID_Kategorie
                New_ID_Art = _Beobachtung.ID_Art
                New_GUID_Ort = _Beobachtung.GUID_Ort
                ' _GUID_Daten_Copy keeps the source GUID during a copy and is cleared for every
                ' other load.
                _GUID_Daten_Copy = _Beobachtung.GUID_Daten
            Else
                _GUID_Daten_Copy = ""
            End If

            ' Only stored records are remembered as the previous record, which Beobachtung_Cancel
            ' falls back to.
            If _Beobachtung IsNot Nothing AndAlso _Beobachtung.GUID_Daten.Trim <> "" Then _GUID_Daten_Prev = _Beobachtung.GUID_Daten
            _Beobachtung = New clsBeobachtung(_App, GUID_Daten)

            ' The pending group IDs are reset on each load so that values from an earlier new
            ' record do not carry over.
            _New_ID_Gruppe = 0
            _New_ID_SpezielleGruppe = 0
            ' Defaults apply only when the constructed record has an empty GUID.
            If _Beobachtung.GUID_Daten.Trim = "" Then
                ' Without a species, the given category and groups are used. With a species, for
                ' example New_ID_Art 5 and New_ID_Kategorie 2, ID_Art becomes 5 and the category
                ' becomes 2 only if it is still 0.
                If New_ID_Art = 0 Then
                    _Beobachtung.ID_Kategorie = New_ID_Kategorie
                    _New_ID_Gruppe = New_ID_Gruppe
                    _New_ID_SpezielleGruppe = New_ID_SpezielleGruppe
                Else
                    _Beobachtung.ID_Art = New_ID_Art
                    If _Beobachtung.ID_Kategorie = 0 Then _Beobachtung.ID_Kategorie = New_ID_Kategorie
                End If
                ' The registry values are read after category and species are set, and before the
                ' count precision default and the place are applied.
                LoadPreserveDataFromRegistry()
                If _Beobachtung.ID_GenauigkeitAnzahl = 0 Then _Beobachtung.ID_GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Genau
                ' A place is applied only when a non-empty GUID was passed or taken from the
                ' copied record.
                If New_GUID_Ort.Trim <> "" Then Set_GUID_Ort(New_GUID_Ort, False, False)
            End If

            If CopyData Then
                ' The form still shows the source record, so its values go into the new one.
                WriteDataToBeobachtung()
                RaiseEvent CopyBeobachtungZusatzData()
            End If

            ' The header shows the category name from MemoryData. It prefers the passed category,
            ' which during a copy holds the source record's category.
            _HeaderText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien, CStr(If(New_ID_Kategorie > 0, New_ID_Kategorie, _Beobachtung.ID_Kategorie)))
        End If

        ' RefreshData runs first, and ReloadCombos tells it whether to refill the combo boxes.
        RefreshData(ReloadCombos)
        RefreshDesign()
        RefreshEnabled()
        RefreshBackColors()
        _LoadInProgress = False
        RaiseEvent BeobachtungChanged()
    End Sub

    ''' <summary>
    ''' The record the form shows (Nothing while the form is empty).
    ''' </summary>
    Public ReadOnly Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
    End Property

    ''' <summary>
    ''' The literature field lists the titles linked to the record, joined with ", ".
    ''' </summary>
    Private Sub RefreshDataLiteratur()
        ' Without a record, or with the literature field hidden, the field keeps its old text. A
        ' record with no linked titles gives "".
        If _Beobachtung Is Nothing Then Exit Sub
        If Not Optionen.ViewControlSettings.IsLiteratur Then Exit Sub
        Dim Titles As New List(Of String)
        For i As Integer = 0 To _Beobachtung.Mapping_Literatur_Count - 1
            Titles.Add(_Beobachtung.Mapping_Literatur_Item_Literatur(i).Titel)
        Next
        txtLiteratur.Value = String.Join(", ", Titles)
    End Sub

    ''' <summary>
    ''' Pushes a count range and its precision into the Anzahl control, casting the integer to the
    ''' precision enum.
    ''' </summary>
    Private Sub CheckAnzahl(ByVal AnzahlMin As Integer?, ByVal AnzahlMax As Integer?, ByVal ID_GenauigkeitAnzahl As Integer)
        Anzahl.AnzahlMin = AnzahlMin
        Anzahl.AnzahlMax = AnzahlMax
        Anzahl.ID_GenauigkeitAnzahl = CType(ID_GenauigkeitAnzahl, clsEnums.eGenauigkeit_Anzahl)
    End Sub

    ''' <summary>
    ''' A new record needs a category or a species; with neither, nothing happens and the shown
    ''' record is not stored.
    ''' </summary>
    Public Sub Beobachtung_AddNew(Optional ID_Kategorie As Integer = 0, Optional ID_Gruppe As Integer = 0, Optional ID_SpezielleGruppe As Integer = 0, Optional ID_Art As Integer = 0, Optional GUID_Ort As String = "")
        If ID_Kategorie = 0 AndAlso ID_Art = 0 Then Exit Sub
        LoadData("", True, False, ID_Kategorie, ID_Gruppe, ID_SpezielleGruppe, ID_Art, GUID_Ort, False, False)
    End Sub

    ''' <summary>
    ''' CanCopy guards the copy, because LoadData reads the source values from the shown record.
    ''' </summary>
    Public Sub Beobachtung_Copy()
        If Not CanCopy Then Exit Sub
        LoadData("", True, False, 0, 0, 0, 0, "", True, False)
    End Sub

    ''' <summary>
    ''' Discards the edits: reloads the shown record, or the previous one for a new record.
    ''' </summary>
    Public Sub Beobachtung_Cancel(Optional LoadPrev As Boolean = False)
        ' A new record has an empty GUID and nothing to reload, so the previous stored record is
        ' shown instead. NZ turns a missing previous GUID into "", which empties the form.
        ' CancelSave discards the edits.
        If LoadPrev OrElse GUID_Daten.Trim = "" Then
            LoadData(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_GUID_Daten_Prev, ""), True, True)
        Else
            LoadData(GUID_Daten, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Having no record, the category Alle or no edit rights all count as success, so callers go on
    ''' without storing.
    ''' </summary>
    Public Function Beobachtung_Store(Optional ByVal DoReloadData As Boolean = False, Optional ByRef ErrorMsg As String = "") As Boolean
        If _Beobachtung Is Nothing Then Return True
        If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Alle Then Return True
        If Not CanEditBeobachtung Then Return True

        Beobachtung_Store = StoreData(False, ErrorMsg)
        ' The reload passes CancelSave because the record was just stored.
        If Beobachtung_Store AndAlso DoReloadData Then LoadData(GUID_Daten, True, True)
    End Function

    Public Sub Beobachtung_Delete()
        If _Beobachtung Is Nothing Then Exit Sub
        ' Deleting a record that was never stored just discards it.
        If Beobachtung_IsNew Then Beobachtung_Cancel(False) : Exit Sub
        If Not CanDeleteBeobachtung Then
            MessageBox.Show("Die Beobachtung kann nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Not MessageBox.Show("Möchten Sie diese Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub
        ' Deletion only sets Flag_Trash and stores the record. On success the form moves to the
        ' next item; on failure the messages from LastCanStoreErrors are shown one per line.
        _Beobachtung.Flag_Trash = True
        If _Beobachtung.Store(True) Then
            Navigate(clsEnums.eNavigation.NextItem, ExcludeAddIn)
        Else
            MessageBox.Show("Die Beobachtung konnte nicht gelöscht werden." & vbNewLine & NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(_Beobachtung.LastCanStoreErrors, "", "", True, "", vbNewLine), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Public Function Beobachtung_ChangeKategorie() As Boolean
        Dim ErrorMsg As String = ""
        If _Beobachtung Is Nothing Then Return False
        ' A stored record is saved before the dialog so the category change starts from its stored
        ' state. A new record skips this.
        If Not Beobachtung_IsNew AndAlso Not Beobachtung_Store(False, ErrorMsg) Then
            MessageBox.Show(If(ErrorMsg.Trim = "", "Die Beobachtung konnte nicht gespeichert werden.", ErrorMsg), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Using frm As New frmChangeKategorie()
            frm.Application = _App
            frm.ID_Kategorie = _Beobachtung.ID_Kategorie
            ' Cancelling the dialog leaves the category unchanged. Returning inside Using still
            ' disposes the dialog.
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return False
            _Beobachtung.ID_Kategorie = frm.ID_Kategorie
        End Using
        ' A new category discards the species chosen for the old one.
        _Beobachtung.ID_Art = 0
        ' The negative-record and not-mapped species are cleared along with the main species.
        _Beobachtung.ID_Art_Negativnachweis = 0
        _Beobachtung.ID_Art_NichtKartiert = 0
        _HeaderText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien, CStr(_Beobachtung.ID_Kategorie))
        ' The record is not stored here, so the new category stays only in memory until the next
        ' store.
        RefreshData(False)
        RefreshDesign()
        RaiseEvent BeobachtungChanged()
        Return True
    End Function

    Public Function Beobachtung_RemoveFromGroup(Optional ReLoadData As Boolean = False) As String
        ' An empty group GUID takes the record out of its group. The return value is then "" even
        ' on success.
        Return SetGroup("", ReLoadData)
    End Function

    ''' <summary>
    ''' Returns the new group GUID, or "" when the record could not be stored.
    ''' </summary>
    Public Function Beobachtung_ConvertToGroup(Optional ReLoadData As Boolean = False) As String
        ' A fresh GUID starts a new group containing this record.
        Return SetGroup(System.Guid.NewGuid.ToString, ReLoadData)
    End Function

    Private Function SetGroup(GUID_Group As String, ReLoadData As Boolean) As String
        Dim ErrorMsg As String = ""
        If _Beobachtung Is Nothing Then Return ""
        ' The record must have a GUID after storing. For example, a new record in category Alle
        ' makes Beobachtung_Store return True without storing, so it fails the GUID test and the
        ' default message is shown.
        If Not Beobachtung_Store(False, ErrorMsg) OrElse _Beobachtung.GUID_Daten.Trim = "" Then
            MessageBox.Show(If(ErrorMsg.Trim = "", "Die Beobachtung konnte nicht gespeichert werden.", ErrorMsg), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return ""
        End If
        _Beobachtung.GUID_Group = GUID_Group
        ' A failed store of the group change returns "" without a message.
        If Not _Beobachtung.Store(True) Then Return ""
        If ReLoadData Then RefreshData(False)
        ' Returns the GUID just written, which is "" when the record was removed from its group.
        Return _Beobachtung.GUID_Group
    End Function

#Region "Detail infos"

    ''' <summary>
    ''' Fills the info grid for the mode the user chose (species, record or place). A refresh
    ''' asked for another mode than the one shown leaves the grid as it is; Alle always refreshes.
    ''' </summary>
    Public Sub RefreshDetailInfos(Optional ByVal Modus As eDetailModus = eDetailModus.Alle)
        If _App Is Nothing Then Exit Sub
        ' ShowDetailModus sets DetailModus before calling, so its own request always passes this
        ' test.
        If Modus <> eDetailModus.Alle AndAlso Modus <> DetailModus Then Exit Sub

        ' A new two-column table is built on every refresh. With no record it stays empty but
        ' keeps its columns.
        Dim dt As New DataTable
        dt.Columns.Add("Feld", GetType(String))
        dt.Columns.Add("Wert", GetType(String))
        If _Beobachtung IsNot Nothing Then
            Select Case DetailModus
                Case eDetailModus.InfoArt
                    ' The ID_Art row is always listed; the names follow only when a species is set
                    ' and loaded.
                    dt.Rows.Add("ID_Art", _Beobachtung.ID_Art)
                    If _Beobachtung.ID_Art > 0 AndAlso _Beobachtung.Art IsNot Nothing Then
                        dt.Rows.Add("Art (deutsch)", _Beobachtung.Art.Art_Deutsch)
                        dt.Rows.Add("Art (wissenschaftlich)", _Beobachtung.Art.Art_Wissenschaftlich)
                        dt.Rows.Add("Artengruppe", _Beobachtung.Art.Artengruppe)
                    End If
                Case eDetailModus.InfoBeobachtung
                    dt.Rows.Add("ID_Daten", _Beobachtung.ID_Daten)
                    dt.Rows.Add("GUID_Daten", _Beobachtung.GUID_Daten)
                    dt.Rows.Add("GUID_User", _Beobachtung.GUID_User)
                    dt.Rows.Add("GUID_Group", _Beobachtung.GUID_Group)
                Case eDetailModus.InfoGeographicItems
                    dt.Rows.Add("GUID_Ort", _Beobachtung.GUID_Ort)
                    dt.Rows.Add("Ortsbezeichnung", _Beobachtung.Ortsbezeichnung)
                    dt.Rows.Add("Region", _Beobachtung.Region)
                    dt.Rows.Add("Biotop", _Beobachtung.Biotop)
            End Select
        End If
        ' The table is kept in a field as well as bound to the grid.
        _DataTable_DetailsInfo = dt
        GridViewArt.DataSource = dt
    End Sub

    Private Sub ShowDetailModus(Modus As eDetailModus)
        ' The mode is set before the refresh, and RefreshEnabled runs afterwards so the buttons
        ' match the new mode.
        DetailModus = Modus
        RefreshDetailInfos(Modus)
        RefreshEnabled()
    End Sub

    Private Sub cmdInfoArt_Click(sender As Object, e As EventArgs) Handles cmdInfoArt.Click
        ShowDetailModus(eDetailModus.InfoArt)
    End Sub

    Private Sub cmdInfoBeobachtung_Click(sender As Object, e As EventArgs) Handles cmdInfoBeobachtung.Click
        ShowDetailModus(eDetailModus.InfoBeobachtung)
    End Sub

    Private Sub cmdInfoGeographicItems_Click(sender As Object, e As EventArgs) Handles cmdInfoGeographicItems.Click
        ShowDetailModus(eDetailModus.InfoGeographicItems)
    End Sub

    ''' <summary>
    ''' Remembers the value under the mouse for the grid's "Kopieren" command.
    ''' </summary>
    Private Sub GridViewArt_MouseDown(sender As Object, e As MouseEventArgs) Handles GridViewArt.MouseDown
        Dim Hit As DataGridView.HitTestInfo = GridViewArt.HitTest(e.X, e.Y)
        ' A click outside the cells, such as on a header or empty space, clears the remembered
        ' value.
        If Hit.RowIndex < 0 OrElse Hit.ColumnIndex < 0 Then _LastDetailValue = "" : Exit Sub
        ' NZ turns an empty cell into "" before ToString.
        _LastDetailValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridViewArt.Rows(Hit.RowIndex).Cells(Hit.ColumnIndex).Value, "").ToString
    End Sub

#End Region

    Private Sub cmdGotoGroup_Click(sender As Object, e As EventArgs) Handles cmdGotoGroup.Click
        ' Raised only when the record belongs to a group.
        If _Beobachtung IsNot Nothing AndAlso _Beobachtung.GUID_Group.Trim <> "" Then RaiseEvent ShowGroup(_Beobachtung.GUID_Group)
    End Sub

    Private Sub cmdGotoAddIn_Click(sender As Object, e As EventArgs) Handles cmdGotoAddIn.Click
        ' Raised only when the record has an add-in ID above 0, passing the record GUID along.
        If _Beobachtung IsNot Nothing AndAlso _Beobachtung.ID_AddIn > 0 Then RaiseEvent ShowAddIn(_Beobachtung.ID_AddIn, _Beobachtung.GUID_Daten)
    End Sub

    Private Sub txtLiteratur_ButtonClick(Sender As Object) Handles txtLiteratur.ButtonClick
        EditLiteraturBeobachtung()
    End Sub

    ''' <summary>
    ''' Enter in the empty place field opens the place search.
    ''' </summary>
    Private Sub txtOrtsbezeichnung_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtOrtsbezeichnung.ControlKeyDown
        ' Opens the search only when the record can be edited.
        If e.KeyCode = Keys.Enter AndAlso txtOrtsbezeichnung.Value.Trim = "" AndAlso CanEditBeobachtung Then SearchOrt()
    End Sub

    ''' <summary>
    ''' Enter in the empty date field puts in today's date.
    ''' </summary>
    Private Sub txtDatum_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtDatum.ControlKeyDown
        ' Uses the same path as the "today" menu entry, so both set the date the same way.
        If e.KeyCode = Keys.Enter AndAlso txtDatum.Value.Trim = "" Then Menu_Clicked(Nothing, Nothing, CStr(cMenu_Datum_Heute))
    End Sub

    ''' <summary>
    ''' Quick entry of the count: a number typed in the dialog becomes the exact count.
    ''' </summary>
    Private Sub Anzahl_ShowInputAnzahl() Handles Anzahl.ShowInputAnzahl
        If Not CanEditBeobachtung Then Exit Sub
        Using frm As New frmAnzahlSchnelleingabe
            frm.Application = _App
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' Non-numeric input is ignored. CInt rounds a decimal such as "3.7" to 4, which
            ' becomes both the minimum and the maximum.
            If Not IsNumeric(frm.Value) Then Exit Sub
            CheckAnzahl(CInt(frm.Value), CInt(frm.Value), clsEnums.eGenauigkeit_Anzahl.Genau)
        End Using
    End Sub

End Class
