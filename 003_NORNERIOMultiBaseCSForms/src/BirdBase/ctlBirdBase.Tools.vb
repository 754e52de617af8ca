' Gives the bird-data user control its batch edit and navigation tools. Selected records arrive
' either as a clsGUIDCollection of query fragments or as the current grid selection. Each change
' is written through direct UPDATE statements or through observation objects, and the routine then
' reloads data or refills a grid so the display matches the database. The three GUID-collection
' setters skip every row listed in tblLockStatus with ID_Entity=1 and ID_Locktype>0. The edit
' routines share one cached _frmEditBeobachtung dialog, and after an OK they reset the ring on
' Beobachtungen, reload, and raise RingnummerChanged.
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.Components
Imports System.Text

Namespace BirdBase
Partial Public Class ctlBirdBase
    Inherits System.Windows.Forms.UserControl

#Region "Tools"


    ''' <summary>
    ''' Lets the user pick one quality from a single-select list dialog, then writes its ID and the
    ''' current time to tblDaten for every unlocked GUID in the collection. The wait cursor is set
    ''' before the list loads and is restored on both the cancel path and the success path.
    ''' </summary>
    Private Sub SetQualitaet(ByVal GUIDs As clsGUIDCollection)

        Dim BearbeitungssetatusList As DataTable
        Dim StringBuilder As StringBuilder = New StringBuilder()

        Dim Formular As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Dim NewValue As Integer

        Formular = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the list dataset is loaded on the next line.
        System.Windows.Forms.Application.DoEvents()
        BearbeitungssetatusList = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, 4, BaseClasses.clsEnums.eAddInType.BirdBase, "", "")
        _App.NetObjects.Functions.SetStyle_ListSearch(Formular, _App)
        With Formular
            .ExcludeSearchColumns.Clear()
            ' ID_Qualitaet is kept out of the search columns and is hidden, so the user searches
            ' only the visible Qualitaet text. Because it is still the IndexColumn, SelectedValue
            ' returns the ID.
            .ExcludeSearchColumns.Add("ID_Qualitaet")
            .Datatable = BearbeitungssetatusList
            .IndexColumn = "ID_Qualitaet"
            .HeaderTitle = "Qualität auswählen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Qualitaet")
            .MultiSelect = False
        End With

        ' Any result other than OK, such as cancel or closing the window, restores the cursor and
        ' returns before any UPDATE runs.
        If Not Formular.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        ' SelectedValue carries the ID_Qualitaet of the chosen row because IndexColumn was set to
        ' that column. MultiSelect is off, so there is exactly one value.
        NewValue = CInt(Formular.SelectedValue)
        ' Each string from Querys is spliced into an IN (...) clause, so one UPDATE statement runs
        ' per string.
        For Each Query As String In GUIDs.Querys
            ' The NOT IN subquery leaves locked records unchanged without any message, so they
            ' keep their old quality. Date_Changed receives Now, formatted for the active OLE DB
            ' connection.
            _App.Database.Execute("UPDATE tblDaten SET ID_Qualitaet=" & FormatValue(NewValue) & ", Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Daten IN (" & Query & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
        Next
        ' The reload runs once, after all chunks are written, so the grid shows the new values.
        ReloadData(True, "")
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Asks for a follow-up date between now and 31 December of the year ten years ahead. It then
    ''' stores that date in tblDatenZusatz and stamps Date_Changed in tblDaten for the unlocked
    ''' records in the collection.
    ''' </summary>
    Private Sub SetWiedervorlagedatum(ByVal GUIDs As clsGUIDCollection)

        Dim DBValue As String = ""
        Dim Formular As NORNERIO.Standard.Components.Forms.frmDatePicker
        Dim StringBuilder As StringBuilder = New StringBuilder()

        Formular = New NORNERIO.Standard.Components.Forms.frmDatePicker
        With Formular
            .MinDate = Now
            .MaxDate = New DateTime(Now.Year + 10, 12, 31)
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            .StartPosition = FormStartPosition.CenterScreen
            .Text = "MultiBaseCS"
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' DBValue stays empty unless the picker returned OK, so the empty check below also
                ' acts as the cancel test.
                DBValue = FormatDate(Formular.Datum, _App.Database.OLEDBConnection)
            End If
        End With
        If DBValue = "" Then Exit Sub

        For Each Query As String In GUIDs.Querys
            ' The date and the change timestamp live in different tables, so each chunk needs two
            ' statements. Both use the same lock filter, so a locked record receives neither the
            ' date nor the timestamp.
            _App.Database.Execute("UPDATE tblDatenZusatz SET DatumWiedervorlage=" & DBValue & " WHERE GUID_Daten IN (" & Query & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
            _App.Database.Execute("UPDATE tblDaten SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Daten IN (" & Query & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
        Next
        ReloadData(True, "")

    End Sub
    ''' <summary>
    ''' Follows the same two-table pattern as the follow-up date, but without a dialog. The enum's
    ''' integer value is written straight into ID_Bearbeitungsstatus.
    ''' </summary>
    Private Sub SetBearbeitungsstatus(ByVal GUIDs As clsGUIDCollection, ByVal NewValue As BaseClasses.clsEnums.eBearbeitungsstatus)

        Dim StringBuilder As StringBuilder = New StringBuilder()

        For Each Query As String In GUIDs.Querys
            _App.Database.Execute("UPDATE tblDatenZusatz SET ID_Bearbeitungsstatus=" & CInt(NewValue) & " WHERE GUID_Daten IN (" & Query & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
            _App.Database.Execute("UPDATE tblDaten SET Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Daten IN (" & Query & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
        Next
        ReloadData(True, "")

    End Sub
    ''' <summary>
    ''' Works on the main grid's current selection rather than on a GUID collection. Each unlocked
    ''' record is loaded as a clsBeobachtung, its Flag_Benachrichtigt is set to NewValue, and the
    ''' record is stored. Rows with a blank GUID or a lock are skipped without notice.
    ''' </summary>
    Private Sub SetFlagGedruckt(ByVal NewValue As Boolean)

        Dim GUID_Daten As String
        Dim Beobachtung As clsBeobachtung

        For Row As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
            GUID_Daten = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(Row).Record.GetData.Item("GUID_Daten").ToString)
            If Not GUID_Daten.Trim = "" Then
                ' The Then branch is empty, so locked items are passed over and only the Else
                ' branch writes.
                If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then
                Else
                    Beobachtung = New clsBeobachtung(_App, GUID_Daten)
                    Beobachtung.Zusatz.Flag_Benachrichtigt = NewValue
                    Beobachtung.Store(True)
                    ' UpdateDruckstatus(False) runs once for each stored record, and all of these
                    ' calls happen before the single ReloadData at the end.
                    Beobachtungen.UpdateDruckstatus(False)
                End If
            End If
        Next
        ReloadData(True, "")

    End Sub
    ''' <summary>
    ''' Swaps the selected alias ring with the current main ring on the alias record's date. The
    ''' three UPDATEs must run in this order. The first turns the reading record with the main ring
    ''' into a ringing record. The second renames all main-ring records of that date to the alias
    ''' ring. The third swaps the ring and alias columns in tblRingnummerAlias, and it finds its
    ''' rows only through the renamed records that the second UPDATE produced.
    ''' </summary>
    Private Sub SetSelectedAliasAsRingnummer()

        Dim Dataset As DataSet
        Dim GUID_Daten As String
        Dim Datum As Nullable(Of DateTime)
        Dim Zentrale As String
        Dim Ringserie As String
        Dim Ringnummer As String
        Dim Alias_Zentrale As String
        Dim Alias_Ringserie As String
        Dim Alias_Ringnummer As String
        Dim RNText As String
        Dim ARNText As String
        Dim GUID_RingnummerAlias As String

        ' With no alias row selected, nothing happens.
        If GridGroupingControlAlias.Table.SelectedRecords.Count = 0 Then Exit Sub
        ' set aside: eAliasTyp has no BISAVogelkarte: If NZ(GridGroupingControlAlias.Table.SelectedRecords(0).Record.GetData.Item("ID_AliasTyp"), 0) <> BaseClasses.clsEnums.eAliasTyp.BISAVogelkarte Then Exit Sub
        GUID_RingnummerAlias = NZ(GridGroupingControlAlias.Table.SelectedRecords(0).Record.GetData.Item("GUID_RingnummerAlias"), "").ToString()
        ' An alias row without a GUID ends the routine before any query runs.
        If GUID_Empty(GUID_RingnummerAlias) Then Exit Sub
        ' The join against tblDaten supplies the record's Datum. Exactly one row is required, so a
        ' missing or duplicated alias stops the routine silently.
        Dataset = _App.Database.GetDataset("SELECT tblRingnummerAlias.*, tblDaten.Datum FROM tblRingnummerAlias INNER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten=tblDaten.GUID_Daten WHERE GUID_RingnummerAlias=" & FormatGUID(GUID_RingnummerAlias, _App.Database.OLEDBConnection, ","))
        If Dataset Is Nothing Then Exit Sub
        If Not Dataset.Tables(0).Rows.Count = 1 Then Exit Sub
        Datum = DBValueToNullableDate(Dataset.Tables(0).Rows(0).Item("Datum"))
        ' All three UPDATEs below are restricted to this date, so a record without a date ends the
        ' routine.
        If Not Datum.HasValue Then Exit Sub
        GUID_Daten = NZ(Dataset.Tables(0).Rows(0).Item("GUID_Daten"), "").ToString
        Zentrale = CStr(NZ(Dataset.Tables(0).Rows(0).Item("Zentrale"), ""))
        Ringserie = CStr(NZ(Dataset.Tables(0).Rows(0).Item("Ringserie"), ""))
        Ringnummer = CStr(NZ(Dataset.Tables(0).Rows(0).Item("Ringnummer"), ""))
        Alias_Zentrale = CStr(NZ(Dataset.Tables(0).Rows(0).Item("Alias_Zentrale"), ""))
        Alias_Ringserie = CStr(NZ(Dataset.Tables(0).Rows(0).Item("Alias_Ringserie"), ""))
        Alias_Ringnummer = CStr(NZ(Dataset.Tables(0).Rows(0).Item("Alias_Ringnummer"), ""))
        RNText = CStr(NZ(Dataset.Tables(0).Rows(0).Item("RNText"), ""))
        ' From here on, the main ring values (Zentrale, Ringserie, Ringnummer, RNText) and the
        ' alias values (Alias_*, ARNText) change roles. Every string is quote-doubled before it is
        ' concatenated into SQL.
        ARNText = CStr(NZ(Dataset.Tables(0).Rows(0).Item("ARNText"), ""))

        'Wiederfundd als Beringungsdatensatz übernehmen
        _App.Database.Execute("UPDATE tblDaten SET ID_Fundtyp=" & BaseClasses.clsEnums.eFundTyp.Beringung & ", Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, True) & " WHERE Zentrale='" & Zentrale.Replace("'", "''") & "' AND Ringserie='" & Ringserie.Replace("'", "''") & "' AND Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_Fundtyp=" & BaseClasses.clsEnums.eFundTyp.Fund_Ablesung & " AND Datum=" & FormatDate(Datum.Value, _App.Database.OLEDBConnection, True))

        'Aktuellen Beringungsdatensatz aktualisieren
        _App.Database.Execute("UPDATE tblDaten SET Zentrale='" & Alias_Zentrale.Replace("'", "''") & "', Ringserie='" & Alias_Ringserie.Replace("'", "''") & "', Ringnummer='" & Alias_Ringnummer.Replace("'", "''") & "', RingnummerText='" & ARNText.Replace("'", "''") & "', Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, True) & " WHERE Zentrale='" & Zentrale.Replace("'", "''") & "' AND Ringserie='" & Ringserie.Replace("'", "''") & "' AND Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND Datum=" & FormatDate(Datum.Value, _App.Database.OLEDBConnection, True))

        'Alias austauschen
        _App.Database.Execute("UPDATE tblRingnummerAlias SET Zentrale='" & Alias_Zentrale.Replace("'", "''") & "', Ringserie='" & Alias_Ringserie.Replace("'", "''") & "', Ringnummer='" & Alias_Ringnummer.Replace("'", "''") & "', " &
                              "RNText='" & ARNText.Replace("'", "''") & "', " &
                              "Alias_Zentrale='" & Zentrale.Replace("'", "''") & "', Alias_Ringserie='" & Ringserie.Replace("'", "''") & "', Alias_Ringnummer='" & Ringnummer.Replace("'", "''") & "', " &
                              "ARNText='" & RNText.Replace("'", "''") & "' " &
                              "WHERE Zentrale='" & Zentrale.Replace("'", "''") & "' AND Ringserie='" & Ringserie.Replace("'", "''") & "' AND Ringnummer='" & Ringnummer.Replace("'", "''") & "' " &
                              "AND GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Zentrale='" & Alias_Zentrale.Replace("'", "''") & "' AND Ringserie='" & Alias_Ringserie.Replace("'", "''") & "' AND Ringnummer='" & Alias_Ringnummer.Replace("'", "''") & "' AND Datum=" & FormatDate(Datum.Value, _App.Database.OLEDBConnection, True) & ")")


        'Ringnummer neu setzen
        Beobachtungen.SetNewRingnummer(Alias_Zentrale, Alias_Ringserie, Alias_Ringnummer, True, "", True, False)
        ' SetNewRingnummer has switched the control to the alias ring. These calls then recompute
        ' its auxiliary data, correction data and print status before RefreshForm redraws the
        ' control.
        Beobachtungen.UpdateZusatzData(True)
        Beobachtungen.UpdateKorrekturData(True)
        Beobachtungen.UpdateDruckstatus(True)
        RefreshForm(True)


    End Sub
    ''' <summary>
    ''' Sends the selected alias row to the ringing editor when its GUID_Daten equals the current
    ''' ringing record. Any other row goes to Wiederfund_Edit with that GUID.
    ''' </summary>
    Private Sub EditSelectedAlias()

        Dim GUID_Daten As String

        If GridGroupingControlAlias.Table.SelectedRecords.Count = 0 Then Exit Sub
        GUID_Daten = FormatGUID_Std(GridGroupingControlAlias.Table.SelectedRecords(0).Record.GetData.Item("GUID_Daten").ToString)

        If GUID_Equal(GUID_Daten, Beobachtungen.Beringung_GUID_Daten) Then
            'es wurde die beringung ausgewählt
            Beringung_Edit()
        Else
            'es wurde ein anderer datensatz ausgewählt
            Wiederfund_Edit(GUID_Daten)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected nest reference only after the user answers Yes. The refill passes
    ''' ReloadDataset=True, so ResetVerweise runs before the grid rebinds and the deleted row
    ''' disappears.
    ''' </summary>
    Private Sub DeleteSelectedNestverweis()

        Dim GUID_Verweis As String
        Dim Verweis As clsNestVerweis

        If GridGroupingControlVerweise.Table.SelectedRecords.Count = 0 Then Exit Sub
        GUID_Verweis = FormatGUID_Std(GridGroupingControlVerweise.Table.SelectedRecords(0).Record.GetData.Item("GUID_Verweis").ToString)
        If GUID_Empty(GUID_Verweis) Then Exit Sub
        If Not MessageBox.Show("Möchten Sie den ausgewählten Nestverweis wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then Exit Sub
        Verweis = New clsNestVerweis(_App, GUID_Verweis)
        Verweis.Delete()
        FillDataGridVerweise(True)

    End Sub
    ''' <summary>
    ''' Opens the target of the selected nest reference. If the reference has a GUID_Daten, that
    ''' record is loaded directly; otherwise the ring is loaded by its number.
    ''' </summary>
    Private Sub GotoSelectedNestverweis()

        Dim GUID_Daten As String
        Dim Ringnummer As String
        Dim Ringserie As String
        Dim Zentrale As String

        If GridGroupingControlVerweise.Table.SelectedRecords.Count = 0 Then Exit Sub
        GUID_Daten = FormatGUID_Std(GridGroupingControlVerweise.Table.SelectedRecords(0).Record.GetData.Item("GUID_Daten").ToString)
        If Not GUID_Empty(GUID_Daten) Then
            LoadBeobachtung(GUID_Daten, 0L)
        Else
            ' The three ring parts are trimmed and upper-cased before LoadRingnummer, so stray
            ' spaces or lower-case letters in the grid do not change the lookup.
            Ringnummer = GridGroupingControlVerweise.Table.SelectedRecords(0).Record.GetData.Item("Ringnummer").ToString.Trim.ToUpper
            Ringserie = GridGroupingControlVerweise.Table.SelectedRecords(0).Record.GetData.Item("Ringserie").ToString.Trim.ToUpper
            Zentrale = GridGroupingControlVerweise.Table.SelectedRecords(0).Record.GetData.Item("Zentrale").ToString.Trim.ToUpper
            LoadRingnummer(Zentrale, Ringserie, Ringnummer, "")
        End If
    End Sub

    ''' <summary>
    ''' Öffnet den Bearbeitungsdialog zum Erfassen von Wiederfundsdaten
    ''' </summary>
    Public Sub Wiederfund_Add(Optional ID_Art As Integer = 0, Optional ID_Geschlecht As Integer = 0)

        Dim Beobachtung As clsBirdBaseBeobachtung
        Dim HomeringExists As Boolean = False

        ' Users without AllowEditBirdBaseOrte may add a recovery only for a ring of a home
        ' Zentrale. That ring must either pass IsRingValid or already be used for a ringing
        ' (IsRingUsedBeringung). A foreign Zentrale, or a ring that meets neither test, ends with
        ' a message. Users who have the right skip all these checks.
        If Not _App.UserRights.AllowEditBirdBaseOrte Then
            If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Ringnummer.Zentrale).IsHomeZentrale Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Ringnummer.Zentrale).IsRingValid(Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer) Then
                    HomeringExists = True
                End If
            Else
                MessageBox.Show("Sie können keine Wiederfunde für ausländische Ringe errfassen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If Not HomeringExists Then
                'check, if this ring is beinging ring
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Ringnummer.Zentrale).IsRingUsedBeringung(Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer) Then
                    HomeringExists = True
                End If
            End If

            If Not HomeringExists Then
                MessageBox.Show("Die angegebene Ringnummer ist nicht im Ringbestand oder als Beringungsdatensatz vorhanden." & vbNewLine & vbNewLine &
                                "Sie können keinen neuen Wiederfund für diese Ringnummer erfassen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

        End If


        ' The new observation is preset as a recovery (Wiederfund) of the current ring. The
        ' species defaults to First_ID_Art, and only positive arguments override the defaults. For
        ' example, Wiederfund_Add(0, 2) keeps the first species and sets the sex to enum value 2.
        Beobachtung = New clsBirdBaseBeobachtung(_App)
        With Beobachtung
            .ID_FundTyp = BaseClasses.clsEnums.eFundTyp.Wiederfund
            .Zentrale = Me.Beobachtungen.Ringnummer.Zentrale
            .Ringserie = Me.Beobachtungen.Ringnummer.Ringserie
            .Ringnummer = Me.Beobachtungen.Ringnummer.Ringnummer
            .ID_Art = Beobachtungen.First_ID_Art
            If ID_Art > 0 Then .ID_Art = ID_Art
            If ID_Geschlecht > 0 Then .ID_Geschlecht = CType(ID_Geschlecht, BaseClasses.clsEnums.eGeschlecht)
        End With

        ' The editor form is created once and reused. Beringung, Beobachtung and IsWriteProtected
        ' are reassigned, and RefreshForm is called, on every use.
        If _frmEditBeobachtung Is Nothing Then _frmEditBeobachtung = New frmEditBeobachtung(_App)
        With _frmEditBeobachtung
            .Beringung = Me.Beobachtungen.Beringung
            .Beobachtung = Beobachtung
            .IsWriteProtected = False
            .RefreshForm(False)
        End With
        If Not _frmEditBeobachtung.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub

        ' The dialog may have changed the ring fields, so the ring is reset from the edited
        ' observation before ReloadData reselects that observation's GUID. On cancel, the routine
        ' returned earlier without reloading.
        Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale, _frmEditBeobachtung.Beobachtung.Ringserie, _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)
        RaiseEvent RingnummerChanged()

    End Sub
    Public Sub Wiederfund_Edit(ByVal GUID_Daten As String)

        Dim Beobachtung As clsBirdBaseBeobachtung = Nothing
        Dim strRingnummer As String = ""

        strRingnummer = "10"
        ' Finds the recovery by comparing its GUID with each entry in Beobachtungen. The search
        ' stops at the first match.
        For Wiederfund As Integer = 0 To Beobachtungen.Wiederfunde_Count - 1
            If GUID_Equal(Beobachtungen.Wiederfund_GUID_Daten(Wiederfund), GUID_Daten) Then
                Beobachtung = Beobachtungen.Wiederfund_Beobachtung(Wiederfund)
                Exit For
            End If
        Next
        ' A GUID that is not among the loaded recoveries opens no dialog.
        If Beobachtung Is Nothing Then Exit Sub

        strRingnummer = "30"
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If _frmEditBeobachtung Is Nothing Then _frmEditBeobachtung = New frmEditBeobachtung(_App)
        strRingnummer = "40"
        With _frmEditBeobachtung
            .Beringung = Me.Beobachtungen.Beringung
            ' The wait cursor is also set on the dialog itself while RefreshForm fills it.
            .UseWaitCursor = True
            .Cursor = Cursors.WaitCursor
            .Beobachtung = Beobachtung
            .IsWriteProtected = False
            .RefreshForm(False)
        End With

        strRingnummer = "50"
        ' Cancel restores the control's cursor here, because the wait cursor was set earlier in
        ' this routine.
        If Not _frmEditBeobachtung.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        strRingnummer = "60"
        Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale, _frmEditBeobachtung.Beobachtung.Ringserie, _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)

        strRingnummer = "70"
        RaiseEvent RingnummerChanged()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub

#End Region

    ''' <summary>
    ''' Recomputes the derived data first (auxiliary data, print status, corrections) so that the
    ''' three grids bind to the updated values. The main grid reselects the GUID_Daten that
    ''' Me("GUID_Daten") returns at the moment of the call.
    ''' </summary>
    Public Sub UpdateZusatzData()

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        Beobachtungen.UpdateZusatzData(False)
        Beobachtungen.UpdateDruckstatus(False)
        Beobachtungen.UpdateKorrekturData(True)
        FillDataGridAlias(False)
        FillDataGridVerweise()
        FillDataGrid(True, Me("GUID_Daten"))
        RefreshDetails()
        RefreshButtons()
        RaiseEvent RingnummerChanged()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Removes ColumnName from the column list stored in the registry under "Columns". The list is
    ''' pipe-separated and matching is case-insensitive. For example, a stored "Datum|Art|Ort" with
    ''' ColumnName " art " is saved as "Datum|Ort", and the grid is refilled. The function returns
    ''' True in every case.
    ''' </summary>
    Public Function RemoveColumn(ByVal ColumnName As String) As Boolean

        Dim Bezeichnung As String
        Dim ResultString As String
        Dim Columns() As String
        Dim ColumnFind As Boolean = False
        Dim StringBuilder As StringBuilder = New StringBuilder()

        ' Joins StdFields with "|" and passes the result as the last argument of the registry
        ' read.
        For Each Bezeichnung In Beobachtungen.StdFields
            ' Testing for an empty builder puts a "|" only between items and never before the
            ' first one.
            If StringBuilder.ToString = "" Then
                StringBuilder.Append(Bezeichnung.ToString.Trim)
            Else
                StringBuilder.Append("|" & Bezeichnung.ToString.Trim)
            End If
        Next

        ResultString = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", StringBuilder.ToString)
        ' The same builder is cleared and reused to collect the columns that are kept.
        StringBuilder.Clear()

        Columns = ResultString.Split("|".ToCharArray)
        For Each FeldName As String In Columns
            ' Empty entries are dropped, so "Datum||Ort" is saved as "Datum|Ort" whenever a match
            ' is found.
            If FeldName.Trim = "" Then

            ElseIf FeldName.Trim.ToLower = ColumnName.Trim.ToLower Then
                ' Every entry that matches is removed, so duplicates of the column all disappear.
                ColumnFind = True
            Else
                If StringBuilder.ToString = "" Then
                    StringBuilder.Append(FeldName.ToString.Trim)
                Else
                    StringBuilder.Append("|" & FeldName.ToString.Trim)
                End If
            End If
        Next

        ' If the column is not found, nothing is saved or redrawn.
        If ColumnFind Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", StringBuilder.ToString)
            FillDataGrid(True, Me("GUID_Daten"))
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rebinds the nest-reference grid. When ReloadDataset is True, the cached references are reset
    ''' first so the dataset is read again.
    ''' </summary>
    Private Sub FillDataGridVerweise(Optional ReloadDataset As Boolean = False)

        If ReloadDataset Then Beobachtungen.ResetVerweise()
        SetGridOptions()
        With GridGroupingControlVerweise
            ' Binding, sorting and the image-list assignment all happen between BeginUpdate and
            ' EndUpdate, and the grid repaints only afterwards.
            .BeginUpdate()
            ' IsRemoveDuplicateVerweise is passed to DatasetVerweise, and the grid binds to the
            ' first table of the dataset it returns.
            .SetDataSource(Beobachtungen.DatasetVerweise(IsRemoveDuplicateVerweise).Tables(0), False)
            .SortColumn("RingnummerText", False)
        End With
        ' The images are attached to the RingnummerText column's record cells. The column key is
        ' resolved through Column_DataBaseFieldName.
        CType(GridGroupingControlVerweise.TableDescriptor.Columns.Item(GridGroupingControl.Column_DataBaseFieldName("RingnummerText")).Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList = _ImageListVerweise
        GridGroupingControlVerweise.EndUpdate(True)
        GridGroupingControlVerweise.Refresh()

    End Sub

End Class
End Namespace
