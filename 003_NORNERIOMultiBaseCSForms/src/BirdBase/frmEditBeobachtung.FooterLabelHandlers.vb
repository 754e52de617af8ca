' Shows context hints and handles keys and buttons on the observation edit form. When a field
' gains focus, SetFooterLabel builds a footer text and hands it to ShowFooterLabel. The text can
' hold the value stored on the ringing record, the species' biometric range and the observer's
' details read from the database. Ctrl+Enter in any field stores the record and closes the dialog,
' while plain Enter runs an action tied to that field. Button handlers call form methods, and the
' carry-on buttons pick their DoCarryOn flags from Beobachtung.ID_FundTyp. All handlers read
' shared form state (Beobachtung, Beringung, the entry controls and _App) rather than passing data
' to each other.
#Region "Imports / Uses"

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.UserControls
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMemoryData
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Windows.Forms

#End Region

Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Fields"

#End Region

#Region "Functions / Subs"

    ''' <summary>
    ''' Builds the footer hint for whichever field just got focus, in three possible parts joined by
    ''' "; ": the ringing value, a valid range and observer details. Sender is a single control, so
    ''' at most one branch in each group matches. Within the ringing part, s holds that field's
    ''' value. isUseSpalteBreite decides whether an empty value is still shown as a placeholder;
    ''' free-text and measurement fields clear it.
    ''' </summary>
    Private Sub SetFooterLabel(sender As Object) Handles txtBemerkung.GotFocusEx, txtSonderkennzeichen.GotFocusEx, txtSonderkennzeichenInhalt.GotFocusEx,
            txtSonderkennzeichenArt.GotFocusEx, txtBrutstatusW.GotFocusEx, txtFundursacheW.GotFocusEx, txtFundstatusW.GotFocusEx, txtFundzustandW.GotFocusEx,
            txtOrt.GotFocusEx, txtToleranz.GotFocusEx, txtOrtsbezeichnung.GotFocusEx, txtKoordinaten.GotFocusEx, txtRichtungskorrektur.GotFocusEx,
            txtGewicht.GotFocusEx, txtTeilfederlaenge.GotFocusEx, txtFluegellaenge.GotFocusEx, txtGeschlecht.GotFocusEx, txtArt.GotFocusEx,
            txtAlter.GotFocusEx, txtDatum.GotFocusEx, txtHerkunft.GotFocusEx, txtRingnummer.GotFocusEx, txtGenauigkeitDatum.GotFocusEx,
            txtBeringer.GotFocusEx, txtWirtsvogel.GotFocusEx, txtQualitaetW.GotFocusEx, txtBearbeitungsstatus.GotFocusEx, txtDatumWiedervorlage.GotFocusEx,
            txtVerifikationRingnummer.GotFocusEx, txtMuskel.GotFocusEx, txtFett.GotFocusEx

        Dim s As String = ""
        Dim isUseSpalteBreite As Boolean = True
        Dim sb As New StringBuilder
        Dim ID_Art As Integer

        ' Only ID_FundTyp 541 adds the "Wert bei Beringung" part. For any other value the method
        ' goes straight on to the range and observer parts.
        Select Case Beobachtung.ID_FundTyp

            Case 541

                ' With no Beringung loaded, the ringing part is skipped, but the range and
                ' observer parts below still run.
                If Not Beringung Is Nothing Then

                    'Reihenfolge an Layout anpassen!!!

                    If sender Is txtBeringer Then
                        s = Beringung.BeobachterBirdBase
                    End If

                    If sender Is txtDatum Then
                        If Beringung.Datum.HasValue Then
                            s = Beringung.Datum.Value.ToString("dd.MM.yyyy") & " " & Beringung.Datum.Value.ToString("HH:mm")
                        Else
                            s = ""
                        End If
                        ' Removes a midnight time, so a value with no time of day shows only the
                        ' date, while a time such as 14:30 stays. An empty date leaves s as "".
                        s = s.Replace(" 00:00", "")
                    End If

                    If sender Is txtGenauigkeitDatum Then
                        s = Beringung.GenauigkeitDatum
                    End If

                    If sender Is txtHerkunft Then
                        s = Beringung.Herkunft
                    End If

                    If sender Is txtOrt Then
                        s = Beringung.OrtsbezeichnungOrt
                    End If

                    If sender Is txtOrtsbezeichnung Then
                        s = Beringung.Ortsbezeichnung
                        ' Clearing the flag means an empty place description adds nothing to the
                        ' footer instead of the placeholder.
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtToleranz Then
                        s = Beringung.Toleranz
                    End If

                    If sender Is txtArt Then

                        If Beringung.ArtData Is Nothing Then
                            s = ""
                        Else
                            ' Uses the BirdBase species name and falls back to the scientific name
                            ' with author when that name is empty. IIf evaluates both name
                            ' properties before choosing one.
                            s = IIf(Beringung.ArtData.Art_BirdBase = "", Beringung.ArtData.Art_Wissenschaftlich_Autor, Beringung.ArtData.Art_BirdBase)
                        End If

                    End If

                    If sender Is txtAlter Then
                        s = Beringung.Alter
                    End If

                    If sender Is txtGeschlecht Then
                        s = Beringung.Geschlecht
                    End If

                    If sender Is txtWirtsvogel Then
                        s = IIf(Beringung.ArtDataWirtsvogel.Art_BirdBase = "", Beringung.ArtDataWirtsvogel.Art_Wissenschaftlich_Autor, Beringung.ArtDataWirtsvogel.Art_BirdBase)
                    End If

                    If sender Is txtQualitaetW Then
                        s = Beringung.Qualitaet
                    End If

                    If sender Is txtTeilfederlaenge Then
                        ' Measurement texts are requested in German to match the German footer
                        ' labels. Clearing the flag suppresses the placeholder when no measurement
                        ' exists.
                        s = Beringung.TeilfederlaengeText(eSprache.German)
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtFluegellaenge Then
                        s = Beringung.FluegellaengeText(eSprache.German)
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtGewicht Then
                        s = Beringung.GewichtText(eSprache.German)
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtFett Then
                        s = Beringung.FettText(eSprache.German)
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtMuskel Then
                        s = Beringung.MuskelText(eSprache.German)
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtSonderkennzeichen Then
                        s = Beringung.Sonderkennzeichen
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtSonderkennzeichenArt Then
                        s = Beringung.SonderkennzeichenArt(eSprache.German)
                    End If

                    If sender Is txtSonderkennzeichenInhalt Then
                        s = Beringung.SonderkennzeichenInhalt(eSprache.German)
                    End If

                    If sender Is txtBemerkung Then
                        s = Beringung.Bemerkung
                        isUseSpalteBreite = False
                    End If

                    If sender Is txtKoordinaten Then
                        ' The coordinate text follows the notation chosen in the view options. The
                        ' direction correction below follows the metre and degree display
                        ' settings, so the hint matches how the user views these values elsewhere.
                        s = Beringung.KoordinatenText(_App.Optionen.ViewSettings.Notation, False)
                    End If

                    If sender Is txtRichtungskorrektur Then
                        s = Beringung.VectorText(_App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad, False)
                    End If

                    ' Example: an empty txtAlter still gives "Wert bei Beringung: - keine Auswahl
                    ' -", while an empty txtBemerkung gives no ringing part at all, because its
                    ' flag was cleared and the check below then fails.
                    If isUseSpalteBreite And s.Trim = "" Then
                        s = "- keine Auswahl -"
                    End If

                    If s.Trim <> "" Then

                        sb.Append("Wert bei Beringung: ")
                        sb.Append(s)

                    End If

                End If

            Case Else

        End Select

        ' The range uses the species currently in txtArt, not the species on the ringing record,
        ' so it follows the user's edits. A non-numeric value or an ID of 0 or less adds no range.
        If sender Is txtTeilfederlaenge Then

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then

                ID_Art = txtArt.Value

                If ID_Art > 0 Then

                    ' The separator is written only when a ringing part already exists, so a range
                    ' shown alone has no leading "; ".
                    If sb.Length > 0 Then
                        sb.Append("; ")
                    End If

                    ' Example: with a minimum of 60 and a maximum of 70, this appends "gültiger
                    ' Bereich: 60 - 70 mm". Flight-feather length uses the same pattern, and
                    ' weight uses Masse_Min and Masse_Max with "g".
                    sb.Append("gültiger Bereich: " & _App.NetObjects.ArtData.ArtDataBiometric(ID_Art).Teilfederlaenge_Min & " - " & _App.NetObjects.ArtData.ArtDataBiometric(ID_Art).Teilfederlaenge_Max & " mm")

                End If

            End If

        End If

        If sender Is txtFluegellaenge Then

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then

                ID_Art = txtArt.Value

                If ID_Art > 0 Then

                    If sb.Length > 0 Then
                        sb.Append("; ")
                    End If

                    sb.Append("gültiger Bereich: " & _App.NetObjects.ArtData.ArtDataBiometric(ID_Art).Fluegellaenge_Min & " - " & _App.NetObjects.ArtData.ArtDataBiometric(ID_Art).Fluegellaenge_Max & " mm")

                End If

            End If

        End If

        If sender Is txtGewicht Then

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then

                ID_Art = txtArt.Value

                If ID_Art > 0 Then

                    If sb.Length > 0 Then
                        sb.Append("; ")
                    End If

                    sb.Append("gültiger Bereich: " & _App.NetObjects.ArtData.ArtDataBiometric(ID_Art).Masse_Min & " - " & _App.NetObjects.ArtData.ArtDataBiometric(ID_Art).Masse_Max & " g")

                End If

            End If

        End If

        If sender Is txtBeringer Then

            ' Observer details are added only when txtBeringer holds a non-empty GUID. An empty
            ' selection leaves the footer with whatever was built above.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(txtBeringer.Value) Then

                ' The label depends on ID_FundTyp: 540 reads "Beringer", any other value reads
                ' "Finder". Both branches otherwise do the same lookups.
                If Beobachtung.ID_FundTyp = 540 Then

                    If sb.Length > 0 Then
                        sb.Append("; ")
                    End If

                    sb.Append("Beringer: ")
                    sb.Append(_App.NetObjects.MemoryData.GetValue(eMemoryDataType.Beobachter, txtBeringer.Value, eSprache.German))

                    ' Reuses s, which is safe because the ringing value was already copied into
                    ' sb. DLookup reads one column of tblBeobachter for this GUID, and NZ turns a
                    ' null result into "", so a missing e-mail adds nothing.
                    s = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "eMail", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtBeringer.Value, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")

                    If s.Trim <> "" Then
                        sb.Append(", E-Mail: " & s)
                    End If

                    ' A second lookup on the same key fetches the observer's remark, appended only
                    ' when it is not blank.
                    s = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bemerkung", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtBeringer.Value, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")

                    If s.Trim <> "" Then
                        sb.Append(", Bemerkung: " & s)
                    End If

                Else

                    If sb.Length > 0 Then
                        sb.Append("; ")
                    End If

                    sb.Append("Finder: ")
                    sb.Append(_App.NetObjects.MemoryData.GetValue(eMemoryDataType.Beobachter, txtBeringer.Value, eSprache.German))

                    s = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "eMail", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtBeringer.Value, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")

                    If s.Trim <> "" Then
                        sb.Append(", E-Mail: " & s)
                    End If

                    s = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bemerkung", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtBeringer.Value, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")

                    If s.Trim <> "" Then
                        sb.Append(", Bemerkung: " & s)
                    End If

                End If

            End If

        End If

        ' Called even when sb is empty, so focusing a field with nothing to show passes an empty
        ' string rather than keeping the previous hint.
        ShowFooterLabel(sb.ToString)

    End Sub

    Private Sub cmdCopyArt_Click(sender As Object, e As EventArgs) Handles cmdCopyArt.Click

        Me.CopyArt()

    End Sub

    Private Sub cmdCopyOrt_Click(sender As Object, e As EventArgs) Handles cmdCopyOrt.Click

        Me.CopyOrt()

    End Sub

    Private Sub cmdCopySonderkennzeichen_Click(sender As Object, e As EventArgs) Handles cmdCopySonderkennzeichen.Click

        Me.CopySonderkennzeichen()

    End Sub

    Private Sub cmdCoordsLocked_Click(sender As Object, e As EventArgs) Handles cmdCoordsLocked.Click

        Me.RefreshButtons()

    End Sub

    ''' <summary>
    ''' One handler serves every entry field, including the B-status fields that have no footer
    ''' hint. Only Enter is acted on; other keys fall through untouched.
    ''' </summary>
    Private Sub txtRingnummer_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtBemerkung.ControlKeyDown, txtSonderkennzeichen.ControlKeyDown,
            txtSonderkennzeichenInhalt.ControlKeyDown, txtSonderkennzeichenArt.ControlKeyDown, txtBrutstatusW.ControlKeyDown, txtFundursacheW.ControlKeyDown,
            txtFundstatusW.ControlKeyDown, txtFundzustandW.ControlKeyDown, txtOrt.ControlKeyDown, txtToleranz.ControlKeyDown, txtOrtsbezeichnung.ControlKeyDown,
            txtKoordinaten.ControlKeyDown, txtRichtungskorrektur.ControlKeyDown, txtGewicht.ControlKeyDown, txtTeilfederlaenge.ControlKeyDown,
            txtFluegellaenge.ControlKeyDown, txtGeschlecht.ControlKeyDown, txtArt.ControlKeyDown, txtAlter.ControlKeyDown, txtDatum.ControlKeyDown,
            txtHerkunft.ControlKeyDown, txtRingnummer.ControlKeyDown, txtGenauigkeitDatum.ControlKeyDown, txtBeringer.ControlKeyDown,
            txtWirtsvogel.ControlKeyDown, txtQualitaetW.ControlKeyDown, txtBearbeitungsstatus.ControlKeyDown, txtDatumWiedervorlage.ControlKeyDown,
            txtBStatus1B.ControlKeyDown, txtBrutstatusB.ControlKeyDown, txtBStatus3B.ControlKeyDown, txtBStatus4B.ControlKeyDown,
            txtQualitaetB.ControlKeyDown, txtMuskel.ControlKeyDown, txtFett.ControlKeyDown

        Select Case e.KeyCode

            Case Keys.Enter

                ' Ctrl+Enter marks the key as handled, then tries Store. If Store returns False,
                ' the dialog stays open so the user can correct the data. Otherwise the form
                ' closes with DialogResult.OK.
                If e.Control Then

                    e.Handled = True

                    If Not Me.Store() Then
                        Exit Sub
                    End If

                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                    Exit Sub

                End If

                ' Plain Enter on the place field calls SetNewOrt("") only when no valid place is
                ' set yet. The key is always marked handled here.
                If Sender Is txtOrt Then
                    If Valid_Ort Is Nothing Then
                        SetNewOrt("")
                    End If
                    e.Handled = True
                ElseIf Sender Is txtBrutstatusW Then
                    ' Acts only while the popup is closed, so Enter inside an open list still
                    ' selects an entry. A value of "0" triggers SetFundStatusFromKuerzel.
                    If txtBrutstatusW.IsPopupOpen = False Then
                        If txtBrutstatusW.Value = "0" Then
                            SetFundStatusFromKuerzel()
                        End If
                        e.Handled = True
                    End If
                ElseIf Sender Is txtKoordinaten Then
                    ' Enter on the coordinate and direction fields is not marked handled, so the
                    ' key continues to any default processing after the assistant or SetVector
                    ' runs.
                    ShowRasterAssistent()
                ElseIf Sender Is txtRichtungskorrektur Then
                    SetVector()
                End If

        End Select

    End Sub

    Private Sub cmdGetWebData_Click(sender As Object, e As EventArgs) Handles cmdGetWebData.Click

        Me.GetDataFromWeb()

    End Sub

    ''' <summary>
    ''' Ctrl+Enter, Ctrl+S and Ctrl+O on the form all call FormFooter_OKButtonClick. Plain Enter, S
    ''' or O does nothing here.
    ''' </summary>
    Private Sub frmEditBeobachtung_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter, Keys.S, Keys.O

                If e.Control Then

                    Me.FormFooter_OKButtonClick()

                End If

        End Select

    End Sub

    Private Sub cmdBeobachterModus_Click(sender As Object, e As EventArgs) Handles cmdBeobachterModus.Click

        ' Each click flips the flag, so two clicks return it to its starting value.
        Me.IsUseZentraleAsBeobachter = Not Me.IsUseZentraleAsBeobachter

    End Sub

    Private Sub cmdCarryOnHeimat_Click(sender As Object, e As EventArgs) Handles cmdCarryOnHeimat.Click

        ' Home carry-on passes True as its second argument. The first argument is True only when
        ' ID_FundTyp is 540.
        Select Case Beobachtung.ID_FundTyp

            Case 540

                DoCarryOn(True, True, False)

            Case Else

                DoCarryOn(False, True, False)

        End Select

    End Sub

    Private Sub cmdCarryOnAusland_Click(sender As Object, e As EventArgs) Handles cmdCarryOnAusland.Click

        ' Same as the home button, but with False as the second argument.
        Select Case Beobachtung.ID_FundTyp

            Case 540

                DoCarryOn(True, False, False)

            Case Else

                DoCarryOn(False, False, False)

        End Select

    End Sub

    Private Sub cmdCarryOnWiederfund_Click(sender As Object, e As EventArgs) Handles cmdCarryOnWiederfund.Click

        ' The only carry-on call that sets the third flag, and it does so regardless of
        ' ID_FundTyp.
        DoCarryOn(False, False, True)

    End Sub

    Private Sub txtDatum_ValueChanged(Sender As Object) Handles txtDatum.ValueChanged

        ' Place data is refreshed whenever the date changes, so any date-dependent place
        ' information stays in step.
        RefreshDataOrt()

    End Sub

    Private Sub cmdBeobachterCreate_Click(sender As Object, e As EventArgs) Handles cmdBeobachterCreate.Click

        CreateBeobachter()

    End Sub

    Private Sub cmdShowInWeb_Click(sender As Object, e As EventArgs) Handles cmdShowInWeb.Click

        ' Prefers GUID_Daten and falls back to GUID_Daten_Insert. If both are empty, nothing is
        ' opened. The current tick count is appended, so each request URL differs from the last.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung.GUID_Daten) = False Then

            Process.Start("https://reports.example/Show_Data.aspx?GUID_Meldung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID_Daten) & "&T=" & Now.Ticks & "&BackToList=0")

        ElseIf NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung.GUID_Daten_Insert) = False Then

            Process.Start("https://reports.example/Show_Data.aspx?GUID_Meldung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beobachtung.GUID_Daten_Insert) & "&T=" & Now.Ticks & "&BackToList=0")

        End If

    End Sub

#End Region

End Class
End Namespace
