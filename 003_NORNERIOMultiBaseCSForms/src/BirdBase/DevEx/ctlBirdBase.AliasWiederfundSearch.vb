' Handles the alias list, nest references, recovery records, the grid's column setting and
' free-text search for the ring-number control. Each action reads the selected row of a grid
' (Aliasliste, Verweise or Wiederfunde), queries or changes the database, then reloads the ring
' through LoadRingnummer or Beobachtungen and refills the grids. State is shared through the
' Beobachtungen object, the reused edit dialog in _frmEditBeobachtung and the _LoadInProgress
' flag. The order of calls matters: Beobachtungen must be updated or reset before a grid is
' refilled, or the grid shows the old data.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx

Namespace BirdBase.DevEx
Partial Public Class ctlBirdBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; for example O'Neil
    ''' becomes O''Neil. It does not add the surrounding quotes, so callers must do that. A Nothing
    ''' argument would throw, which is why callers pass values already run through NZ.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As String) As String
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Swaps a ring number with its alias for the selected alias row. It loads the alias record and
    ''' its observation date, runs three updates, then reloads the control on the alias number.
    ''' </summary>
    Private Sub SetSelectedAliasAsRingnummer()
        If Aliasliste.AnzahlAusgewaehlt = 0 Then Exit Sub
        ' Only rows with ID_AliasTyp 525 are handled. NZ maps a null type to 0, so such rows also
        ' exit here.
        If CInt(NZ(Aliasliste.AusgewaehlterWert("ID_AliasTyp"), 0)) <> 525 Then Exit Sub
        Dim strGUID_RA = NZ(Aliasliste.AusgewaehlterWert("GUID_RingnummerAlias"), "").ToString
        If GUID_Empty(strGUID_RA) Then Exit Sub
        ' The join supplies tblDaten.Datum. The updates below use that date, together with the
        ' ring number, to pick the records to change.
        Dim DSAlias = _App.Database.GetDataset(
            "SELECT tblRingnummerAlias.*, tblDaten.Datum " &
            "FROM tblRingnummerAlias INNER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten=tblDaten.GUID_Daten " &
            "WHERE GUID_RingnummerAlias=" & FormatGUID(strGUID_RA, _App.Database.OLEDBConnection, ",", True))
        If DSAlias Is Nothing Then Exit Sub
        ' Exactly one row is required; zero or duplicate matches leave the data unchanged.
        If DSAlias.Tables(0).Rows.Count <> 1 Then Exit Sub
        Dim DatumAlias As Date? = DBValueToNullableDate(DSAlias.Tables(0).Rows(0).Item("Datum"), False)
        ' Without a date, the date condition in every update below could not be built, so nothing
        ' is done.
        If DatumAlias Is Nothing Then Exit Sub
        Dim strGUID_Daten_Alias = NZ((DSAlias.Tables(0).Rows(0).Item("GUID_Daten")), "").ToString
        ' NZ turns nulls into empty strings here, so SqlText never receives Nothing.
        Dim Zentrale_Alias As String = NZ(DSAlias.Tables(0).Rows(0).Item("Zentrale"), "")
        Dim Ringserie_Alias As String = NZ(DSAlias.Tables(0).Rows(0).Item("Ringserie"), "")
        Dim Ringnummer_Alias As String = NZ(DSAlias.Tables(0).Rows(0).Item("Ringnummer"), "")
        Dim Alias_Zentrale As String = NZ(DSAlias.Tables(0).Rows(0).Item("Alias_Zentrale"), "")
        Dim Alias_Ringserie As String = NZ(DSAlias.Tables(0).Rows(0).Item("Alias_Ringserie"), "")
        Dim Alias_Ringnummer As String = NZ(DSAlias.Tables(0).Rows(0).Item("Alias_Ringnummer"), "")
        Dim RNText_Alias As String = NZ(DSAlias.Tables(0).Rows(0).Item("RNText"), "")
        Dim ARNText_Alias As String = NZ(DSAlias.Tables(0).Rows(0).Item("ARNText"), "")

        ' Records under the old ring number on that date with ID_Fundtyp 540 get ID_Fundtyp 541.
        ' This must run before the next update, because that update changes the ring fields this
        ' WHERE clause matches on.
        _App.Database.Execute("UPDATE tblDaten SET " &
                              "ID_Fundtyp=" & 541 & ", " &
                              "Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, True) &
                              " WHERE " &
                              "Zentrale='" & SqlText(Zentrale_Alias) & "' AND " &
                              "Ringserie='" & SqlText(Ringserie_Alias) & "' AND " &
                              "Ringnummer='" & SqlText(Ringnummer_Alias) & "' AND " &
                              "ID_Fundtyp=" & 540 & " AND " &
                              "Datum=" & FormatDate(DatumAlias.Value, _App.Database.OLEDBConnection, True))

        ' Moves every tblDaten record of the old ring number on that date to the alias number and
        ' sets its RingnummerText to the alias text ARNText.
        _App.Database.Execute("UPDATE tblDaten SET " &
                              "Zentrale='" & SqlText(Alias_Zentrale) & "', " &
                              "Ringserie='" & SqlText(Alias_Ringserie) & "', " &
                              "Ringnummer='" & SqlText(Alias_Ringnummer) & "', " &
                              "RingnummerText='" & SqlText(ARNText_Alias) & "', " &
                              "Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, True) &
                              " WHERE " &
                              "Zentrale='" & SqlText(Zentrale_Alias) & "' AND " &
                              "Ringserie='" & SqlText(Ringserie_Alias) & "' AND " &
                              "Ringnummer='" & SqlText(Ringnummer_Alias) & "' AND " &
                              "Datum=" & FormatDate(DatumAlias.Value, _App.Database.OLEDBConnection, True))

        _App.Database.Execute("UPDATE tblRingnummerAlias SET " &
                              "Zentrale='" & SqlText(Alias_Zentrale) & "', " &
                              "Ringserie='" & SqlText(Alias_Ringserie) & "', " &
                              "Ringnummer='" & SqlText(Alias_Ringnummer) & "', " &
                              "RNText='" & SqlText(ARNText_Alias) & "', " &
                              "Alias_Zentrale='" & SqlText(Zentrale_Alias) & "', " &
                              "Alias_Ringserie='" & SqlText(Ringserie_Alias) & "', " &
                              "Alias_Ringnummer='" & SqlText(Ringnummer_Alias) & "', " &
                              "ARNText='" & SqlText(RNText_Alias) & "' " &
                              "WHERE Zentrale='" & SqlText(Zentrale_Alias) & "' AND Ringserie='" & SqlText(Ringserie_Alias) & "' AND Ringnummer='" & SqlText(Ringnummer_Alias) & "' AND GUID_Daten IN " &
                                "(SELECT GUID_Daten FROM tblDaten WHERE " &
                                "Zentrale='" & SqlText(Alias_Zentrale) & "' AND " &
                                "Ringserie='" & SqlText(Alias_Ringserie) & "' AND " &
                                "Ringnummer='" & SqlText(Alias_Ringnummer) & "' AND " &
                                "Datum=" & FormatDate(DatumAlias.Value, _App.Database.OLEDBConnection, True) & ")"
        )

        ' The control switches to the alias number, then additional, correction and print-status
        ' data are recomputed before the form is redrawn.
        Beobachtungen.SetNewRingnummer(Alias_Zentrale, Alias_Ringserie, Alias_Ringnummer, True, "", True, False)
        Beobachtungen.UpdateZusatzData(True)
        Beobachtungen.UpdateKorrekturData(True)
        Beobachtungen.UpdateDruckstatus(True)
        RefreshForm(True)
    End Sub

    ''' <summary>
    ''' Opens the banding editor when the selected alias row belongs to the banding record;
    ''' otherwise it opens the recovery editor for that GUID. Wiederfund_Edit returns silently when
    ''' the GUID is not among the loaded recoveries.
    ''' </summary>
    Private Sub EditSelectedAlias()
        If Aliasliste.AnzahlAusgewaehlt = 0 Then Exit Sub
        Dim GUID_Daten = FormatGUID_Std(NZ(Aliasliste.AusgewaehlterWert("GUID_Daten"), "").ToString)
        If GUID_Equal(GUID_Daten, Beobachtungen.Beringung_GUID_Daten) Then
            Beringung_Edit()
        Else
            Wiederfund_Edit(GUID_Daten)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected nest reference after a Yes/No confirmation whose default button is Yes.
    ''' It then reloads the reference dataset so the deleted row disappears from the grid.
    ''' </summary>
    Private Sub DeleteSelectedNestverweis()
        If Verweise.AnzahlAusgewaehlt = 0 Then Exit Sub
        Dim GUID_Verweis = FormatGUID_Std(NZ(Verweise.AusgewaehlterWert("GUID_Verweis"), "").ToString)
        If GUID_Empty(GUID_Verweis) Then Exit Sub
        Dim Antwort = clsTaskDialog.ZeigeMeldung(Nothing, "Nestverweis löschen?",
                                                 "Möchten Sie den ausgewählten Nestverweis wirklich löschen?",
                                                 _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        If Antwort <> DialogResult.Yes Then Exit Sub
        Dim objVerweis As New clsNestVerweis(_App, GUID_Verweis)
        objVerweis.Delete()
        FillDataGridVerweise(True)
    End Sub

    ''' <summary>
    ''' Prefers the record GUID of the selected reference. Without one, it loads the ring from the
    ''' row's Zentrale, Ringserie and Ringnummer, each trimmed and upper-cased.
    ''' </summary>
    Private Sub GotoSelectedNestverweis()
        If Verweise.AnzahlAusgewaehlt = 0 Then Exit Sub
        Dim GUID_Daten = FormatGUID_Std(NZ(Verweise.AusgewaehlterWert("GUID_Daten"), "").ToString)
        If Not GUID_Empty(GUID_Daten) Then
            LoadBeobachtung(GUID_Daten)
        Else
            Dim Ringnummer = NZ(Verweise.AusgewaehlterWert("Ringnummer"), "").ToString.Trim.ToUpper
            Dim Ringserie = NZ(Verweise.AusgewaehlterWert("Ringserie"), "").ToString.Trim.ToUpper
            Dim Zentrale = NZ(Verweise.AusgewaehlterWert("Zentrale"), "").ToString.Trim.ToUpper
            LoadRingnummer(Zentrale, Ringserie, Ringnummer, "")
        End If
    End Sub

    ''' <summary>
    ''' Opens the edit dialog on a new recovery for the currently loaded ring. Users lacking
    ''' AllowEditBirdBaseOrte may only add recoveries for a home-Zentrale ring that is valid in that
    ''' Zentrale's ring stock or already used in a banding; users with the right skip every check.
    ''' ID_Art and ID_Geschlecht override the defaults only when greater than 0, so the default 0
    ''' keeps the species of the first record and leaves the sex unset.
    ''' </summary>
    Public Sub Wiederfund_Add(Optional ByVal ID_Art As Integer = 0, Optional ByVal ID_Geschlecht As Integer = 0)
        Dim IsOwnRing As Boolean = False
        If Not _App.UserRights.AllowEditBirdBaseOrte Then
            ' A ring of any non-home Zentrale is rejected outright with a message.
            If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Ringnummer.Zentrale).IsHomeZentrale Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Ringnummer.Zentrale).IsRingValid(Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer) Then
                    IsOwnRing = True
                End If
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Wiederfund nicht möglich",
                                           "Sie können keine Wiederfunde für ausländische Ringe errfassen.",
                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Second chance: a ring that is not in stock still counts as the user's own when a
            ' banding record already uses it.
            If Not IsOwnRing Then
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Ringnummer.Zentrale).IsRingUsedBeringung(Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer) Then
                    IsOwnRing = True
                End If
            End If
            If Not IsOwnRing Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummer nicht vorhanden",
                                           "Die angegebene Ringnummer ist nicht im Ringbestand oder als Beringungsdatensatz vorhanden." & vbNewLine & vbNewLine &
                                           "Sie können keinen neuen Wiederfund für diese Ringnummer erfassen.",
                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        Dim objBeobachtung As New BaseClasses.clsBirdBaseBeobachtung(_App)
        With objBeobachtung
            .ID_FundTyp = clsEnums.eFundTyp.eft_Wiederfund_Rückmeldung
            .Zentrale = Beobachtungen.Ringnummer.Zentrale
            .Ringserie = Beobachtungen.Ringnummer.Ringserie
            .Ringnummer = Beobachtungen.Ringnummer.Ringnummer
            .ID_Art = Beobachtungen.First_ID_Art
            If ID_Art > 0 Then
                .ID_Art = ID_Art
            End If
            If ID_Geschlecht > 0 Then
                .ID_Geschlecht = ID_Geschlecht
            End If
        End With
        ' The dialog is created once and kept. Beringung, Beobachtung, IsWriteProtected and
        ' RefreshForm are set before every ShowDialog, so each call starts from the current ring.
        If _frmEditBeobachtung Is Nothing Then
            _frmEditBeobachtung = New frmEditBeobachtung(_App)
        End If
        With _frmEditBeobachtung
            .Beringung = Beobachtungen.Beringung
            .Beobachtung = objBeobachtung
            .IsWriteProtected = False
            .RefreshForm(False)
        End With
        If _frmEditBeobachtung.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' The ring is taken from the dialog's record, not the control, because the user may have
        ' changed it there. Reloading with the saved GUID_Daten selects the new row.
        Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale,
                                       _frmEditBeobachtung.Beobachtung.Ringserie,
                                       _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True,
                                       _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)
        RaiseEvent RingnummerChanged()
    End Sub

    ''' <summary>
    ''' Finds the recovery by a linear scan of Beobachtungen; an unknown GUID exits without a
    ''' message. The wait cursor set below is reset on both the cancel path and the OK path.
    ''' </summary>
    Public Sub Wiederfund_Edit(ByVal GUID_Daten As String)
        Dim objBeobachtung As BaseClasses.clsBirdBaseBeobachtung = Nothing
        Dim strProgress As String = ""

        strProgress = "10"
        For i = 0 To Beobachtungen.Wiederfunde_Count - 1
            If GUID_Equal(Beobachtungen.Wiederfund_GUID_Daten(i), GUID_Daten) Then
                objBeobachtung = Beobachtungen.Wiederfund_Beobachtung(i)
                Exit For
            End If
        Next
        If objBeobachtung Is Nothing Then Exit Sub

        strProgress = "30"
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the dialog starts its load.
        System.Windows.Forms.Application.DoEvents()
        If _frmEditBeobachtung Is Nothing Then
            _frmEditBeobachtung = New frmEditBeobachtung(_App)
        End If
        strProgress = "40"
        With _frmEditBeobachtung
            .Beringung = Beobachtungen.Beringung
            .UseWaitCursor = True
            .Cursor = Cursors.WaitCursor
            .Beobachtung = objBeobachtung
            .IsWriteProtected = False
            .RefreshForm(False)
        End With
        strProgress = "50"
        ' On cancel, only the cursor is restored; no data is reloaded.
        If _frmEditBeobachtung.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        strProgress = "60"
        ' On OK, the same reload sequence as in Wiederfund_Add runs, so a ring number changed in
        ' the dialog becomes the loaded ring.
        Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale,
                                       _frmEditBeobachtung.Beobachtung.Ringserie,
                                       _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True,
                                       _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
        ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)
        strProgress = "70"
        RaiseEvent RingnummerChanged()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Recomputes additional, print-status and correction data, then refills the grids. Only the
    ''' main grid reloads its dataset, and it keeps the current GUID_Daten selected. Listeners are
    ''' notified at the end.
    ''' </summary>
    Public Sub UpdateZusatzData()
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Beobachtungen.UpdateZusatzData(False)
        Beobachtungen.UpdateDruckstatus(False)
        Beobachtungen.UpdateKorrekturData(True)
        FillDataGridAlias(False)
        FillDataGridVerweise(False)
        FillDataGrid(True, Me("GUID_Daten"))
        RefreshDetails()
        RefreshButtons()
        RaiseEvent RingnummerChanged()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes a column name from the pipe-separated "Columns" setting. When no setting is stored,
    ''' the default is Beobachtungen.StdFields joined with "|". Matching ignores case and
    ''' surrounding spaces, and empty entries are dropped. For example, "Datum|Art|Ort" with
    ''' ColumnName " art" is saved as "Datum|Ort". The setting is saved and the grid refilled only
    ''' when a match was found; the function returns True in every case.
    ''' </summary>
    Public Function RemoveColumn(ByVal ColumnName As String) As Boolean
        Dim Result As Boolean = False
        'Get Columns to remove from registry
        Dim sb As New System.Text.StringBuilder
        For Each Field As String In Beobachtungen.StdFields
            ' The first entry gets no leading separator; later ones are prefixed with "|".
            If sb.ToString = "" Then
                sb.Append(Field.ToString.Trim)
            Else
                sb.Append("|" & Field.ToString.Trim)
            End If
        Next
        Dim AttributesRemove = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sb.ToString)
        ' The builder is cleared and reused to collect the remaining names.
        sb.Clear()
        Dim Attributes = AttributesRemove.Split("|"c)
        For Each a In Attributes
            If a.Trim = "" Then
            ElseIf a.Trim.ToLower = ColumnName.Trim.ToLower Then
                Result = True
            Else
                If sb.ToString = "" Then
                    sb.Append(a.ToString.Trim)
                Else
                    sb.Append("|" & a.ToString.Trim)
                End If
            End If
        Next
        If Result Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sb.ToString)
            FillDataGrid(True, Me("GUID_Daten"))
        End If
        Return True
    End Function

    ''' <summary>
    ''' ReloadDataset forces the reference data to be queried again. IsRemoveDuplicateVerweise is
    ''' passed through to the dataset.
    ''' </summary>
    Private Sub FillDataGridVerweise(Optional ByVal ReloadDataset As Boolean = False)
        If ReloadDataset Then Beobachtungen.ResetVerweise()
        Verweise.RefreshData(Beobachtungen.DatasetVerweise(IsRemoveDuplicateVerweise).Tables(0))
    End Sub

    Private Sub FillDataGridAlias(Optional ByVal ReloadDataset As Boolean = False)
        If ReloadDataset Then Beobachtungen.ResetAlias()
        Aliasliste.RefreshData(Beobachtungen.DataSetAlias.Tables(0))
    End Sub

    ''' <summary>
    ''' Both load flags are set while the grid refills and cleared at the end, so code that checks
    ''' them can skip work during the refresh.
    ''' </summary>
    Private Sub FillDataGrid(Optional ByVal ReloadDataset As Boolean = False, Optional ByVal GUID_Daten_Selected As String = "")
        _LoadInProgress = True
        Wiederfunde.LoadInProgress = True
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        If ReloadDataset Then
            Beobachtungen.ResetDataset(True, "", True, False)
        End If
        ' A missing Beobachtungen object or dataset skips the refill instead of throwing.
        If Not Beobachtungen Is Nothing AndAlso Not Beobachtungen.DataSet Is Nothing AndAlso Beobachtungen.DataSet.Tables.Count > 0 Then
            Wiederfunde.RefreshData(Beobachtungen.DataSet.Tables(0), "Datum", False)
        End If
        ' Switches the coordinate system to the configured EPSG when it differs. The headers of
        ' the xWGS84/yWGS84 columns then show that system's axis labels.
        If _App.NetObjects.CoordSys.EPSG <> _App.Optionen.ViewSettings.EPSG Then
            _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
        End If
        If Wiederfunde.Liste.Column_Contains("xWGS84") Then
            Wiederfunde.Liste.SpalteUeberschrift("xWGS84") = _App.NetObjects.CoordSys.LabelX
        End If
        If Wiederfunde.Liste.Column_Contains("yWGS84") Then
            Wiederfunde.Liste.SpalteUeberschrift("yWGS84") = _App.NetObjects.CoordSys.LabelY
        End If
        If Not GUID_Empty(GUID_Daten_Selected) Then
            Wiederfunde.Liste.SelectRow("GUID_Daten", GUID_Daten_Selected)
        End If
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Wiederfunde.LoadInProgress = False
        _LoadInProgress = False
    End Sub

    ''' <summary>
    ''' The search dialog yields either ring data or, when that is Nothing, a record GUID; each is
    ''' loaded the matching way.
    ''' </summary>
    Public Sub SearchRingnummer()
        If _frmSearchRing Is Nothing Then
            _frmSearchRing = New frmSearchRing(_App)
        End If
        If _frmSearchRing.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim Ringnummer = _frmSearchRing.RingnummerData
        If Not Ringnummer Is Nothing Then
            LoadRingnummer(Ringnummer.Zentrale, Ringnummer.Ringserie, Ringnummer.Ringnummer, "")
        Else
            LoadBeobachtung(_frmSearchRing.GUID_Daten)
        End If
    End Sub

    ''' <summary>
    ''' Tries, in order: a GUID; for numeric text, an ID_Daten and then an Aktenzeichen; an
    ''' Aktenzeichen for any text; then two- or three-word ring forms. It returns True as soon as a
    ''' loaded ring has a banding or a recovery.
    ''' </summary>
    Public Function SearchItem(ByVal SearchText As String) As Boolean
        If SearchText.Trim = "" Then Return False
        If IsGUID(SearchText.Trim) Then
            Return LoadBeobachtung(SearchText.Trim)

        ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(SearchText.Trim) Then
            'Try to load BeobachtungID (ID_Daten)
            If LoadBeobachtung(, SearchText.Trim) Then Return True
            'Try to load Beobachtung by Aktenzeichen
            Dim GUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                               "GUID_Daten", "tblDatenZusatz", "Aktenzeichen=" & FormatValue(SearchText, True, True, "", 0, False, False, False), 0, Nothing, True), "").ToString
            If Not GUID_Empty(GUID_Daten) Then
                Return LoadBeobachtung(GUID_Daten)
            End If
        End If

        ' Splitting on single spaces means that double spaces produce empty words and change the
        ' word count.
        Dim Suchwort() As String = SearchText.Split(" "c)
        Dim GUID_Daten_Suche = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                          "GUID_Daten", "tblDatenZusatz", "Aktenzeichen=" & FormatValue(SearchText, True, True, "", 0, False, False, False), 0, Nothing, True), "").ToString
        If Not GUID_Empty(GUID_Daten_Suche) Then Return LoadBeobachtung(GUID_Daten_Suche)

        ' The current ring is saved first, because every attempt in RingFuerSucheLaden replaces
        ' the loaded ring.
        Dim RZentrale = _Beobachtungen.Ringnummer.Zentrale
        Dim RSerie = _Beobachtungen.Ringnummer.Ringserie
        Dim RNummer = _Beobachtungen.Ringnummer.Ringnummer
        Dim Angepasst As Boolean = False

        ' With two words, a known non-home Zentrale is loaded with Ringserie "K.A." when that
        ' option is set, and a known home Zentrale tries nothing. An unknown first word becomes
        ' the Ringserie under the home Zentrale: "AB 00123" loads home / AB / 123.
        If Suchwort.Length = 2 Then
            Dim objZentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Suchwort(0))
            ' An empty GUID_Zentrale means the code is not a known Zentrale.
            If Not GUID_Empty(objZentrale.GUID_Zentrale) Then
                If Not objZentrale.IsHomeZentrale And _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                    If RingFuerSucheLaden(Suchwort(0).Trim.ToUpper, "K.A.", Suchwort(1).Trim.ToUpper, Angepasst) Then Return True
                End If
            Else
                Dim Ringummer As String = Suchwort(1).Trim.ToUpper
                ' Strips leading zeros: "00123" becomes "123", and an all-zero number becomes an
                ' empty string.
                While Ringummer.StartsWith("0")
                    Ringummer = Ringummer.Substring(1)
                End While
                If RingFuerSucheLaden(_App.NetObjects.BirdBaseZentralen.HomeZentrale, Suchwort(0).Trim.ToUpper, Ringummer, Angepasst) Then Return True
            End If
        End If
        If Suchwort.Length = 3 Then
            ' Three words are tried as typed first, then with the number's leading zeros removed.
            If RingFuerSucheLaden(Suchwort(0).Trim.ToUpper, Suchwort(1).Trim.ToUpper, Suchwort(2).Trim.ToUpper, Angepasst) Then Return True
            Dim Ringummer As String = Suchwort(2).Trim.ToUpper
            While Ringummer.StartsWith("0")
                Ringummer = Ringummer.Substring(1)
            End While
            If RingFuerSucheLaden(Suchwort(0).Trim.ToUpper, Suchwort(1).Trim.ToUpper, Ringummer, Angepasst) Then Return True
        End If

        ' When an attempt loaded a ring but none had data, the ring shown before the search is
        ' restored, provided there was one.
        If Angepasst AndAlso RNummer.Trim <> "" Then
            LoadRingnummer(RZentrale, RSerie, RNummer, "")
        End If
        Return False
    End Function

    ''' <summary>
    ''' Geladen becomes True whenever a ring loaded, even with no records. The return value reports
    ''' whether a banding or a recovery exists.
    ''' </summary>
    Private Function RingFuerSucheLaden(ByVal Zentrale As String, ByVal Ringserie As String, ByVal Ringnummer As String, ByRef Geladen As Boolean) As Boolean
        If Not LoadRingnummer(Zentrale, Ringserie, Ringnummer, "") Then Return False
        Geladen = True
        Return (_Beobachtungen.HasBeringung OrElse _Beobachtungen.HasWiederfunde)
    End Function

    ''' <summary>
    ''' A GUID takes precedence over ID_Daten, and with neither the result is False. The record's
    ''' ring fields are read and passed to LoadRingnummer together with its GUID.
    ''' </summary>
    Public Function LoadBeobachtung(Optional ByVal GUID_Daten As String = "", Optional ByVal ID_Daten As Long = 0) As Boolean
        Dim DS As DataSet
        If Not GUID_Empty(GUID_Daten) Then
            DS = _App.Database.GetDataset("SELECT " &
                                          "Zentrale AS Zentrale, " &
                                          "Ringserie AS Ringserie, " &
                                          "Ringnummer AS Ringnummer, " &
                                          "GUID_Daten AS GUID_Daten " &
                                          "FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))
        ElseIf ID_Daten > 0 Then
            DS = _App.Database.GetDataset("SELECT " &
                                          "Zentrale AS Zentrale, " &
                                          "Ringserie AS Ringserie, " &
                                          "Ringnummer AS Ringnummer, " &
                                          "GUID_Daten AS GUID_Daten " &
                                          "FROM tblDaten WHERE ID_Daten=" & ID_Daten)
        Else
            Return False
        End If
        If DS Is Nothing Then Return False
        ' An ID or GUID with no matching record returns False and leaves the loaded ring
        ' unchanged.
        If DS.Tables(0).Rows.Count = 0 Then Return False
        Return LoadRingnummer(NZ(DS.Tables(0).Rows(0).Item("Zentrale"), ""),
                              NZ(DS.Tables(0).Rows(0).Item("Ringserie"), ""),
                              NZ(DS.Tables(0).Rows(0).Item("Ringnummer"), ""),
                              NZ(DS.Tables(0).Rows(0).Item("GUID_Daten"), "").ToString)
    End Function

End Class
End Namespace
