' Validates the bat-ringing (Beringung) entry form before it is stored, and resets it and sets its
' editability. CheckStoreData checks the fields in a fixed order and stops at the first failure.
' For a new ringing it also looks up the ring number in tblDaten and tblTrash, then asks for
' confirmation of large measurements. ClearForm writes the same empty values that CheckStoreData
' rejects, so a cleared form cannot pass unchanged. RefreshButtons turns CanEditBeringung, CanEdit
' and the loaded _Beringungen into read-only flags and button states.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Forms.BatBase

Namespace BatBase
Partial Public Class ctlBatBase
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Returns True only when every check passes. On the first failing check it focuses that
    ''' control and returns False. With ShowMessage False the messages are suppressed but the focus
    ''' still moves, and the plausibility prompts at the end are skipped entirely.
    ''' </summary>
    Private Function CheckStoreData(Optional ShowMessage As Boolean = True) As Boolean
        ' Dots are removed before testing, so a ring number made only of separators such as "..."
        ' counts as empty.
        If txtRingnummer.Value.Replace(".", "").Trim = "" Then
            If ShowMessage Then MessageBox.Show("Bitte geben Sie eine Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtRingnummer.Focus()
            Return False
        End If

        ' A formatted Guid.Empty, which ClearForm writes, counts as no ringer chosen, just like an
        ' empty string.
        If txtBeringer.Value.Trim = "" Or NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, txtBeringer.Value.Trim) Then
            If ShowMessage Then MessageBox.Show("Bitte geben Sie einen Beringer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtBeringer.Focus()
            Return False
        End If

        ' The location is checked the same way as the ringer: an empty string or an empty GUID is
        ' missing.
        If txtOrt.Value.Trim = "" Or NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Guid.Empty.ToString, txtOrt.Value.Trim) Then
            If ShowMessage Then MessageBox.Show("Bitte geben Sie einen Beringungsort an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtOrt.Focus()
            Return False
        End If

        ' Each date check below runs only while b_Datum is still True, so later checks never parse
        ' text an earlier check rejected.
        Dim b_Datum As Boolean = True
        ' A date field that holds only dots and blanks is empty.
        If txtBeringungsdatum.Text.Replace(".", "").Trim = "" Then b_Datum = False
        If b_Datum Then If Not IsDate(txtBeringungsdatum.Text.Trim) Then b_Datum = False
        ' Underscores are removed before the length test, so a partly filled entry such as
        ' "01.05.20__" has 8 characters and fails the 10-character minimum.
        If b_Datum Then If txtBeringungsdatum.Text.Replace("_", "").Trim.Length < 10 Then b_Datum = False
        ' Dates after the current moment are rejected.
        If b_Datum Then If CDate(txtBeringungsdatum.Text.Replace("_", "").Trim) > Now Then b_Datum = False
        ' The date is also checked against the ring number by
        ' BatBaseFunctions.CheckBeringungDatum. The ring number is passed with its dots removed.
        If b_Datum Then If Not BatBaseFunctions.CheckBeringungDatum(txtRingnummer.Value.Replace(".", "").Trim, CDate(txtBeringungsdatum.Text.Trim)) Then b_Datum = False
        If Not b_Datum Then
            If ShowMessage Then MessageBox.Show("Bitte geben Sie ein gültiges Beringungsdatum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtBeringungsdatum.Focus()
            Return False
        End If

        ' Species 0 is the value ClearForm writes, so it is treated as missing just like an empty
        ' value.
        If txtArt.Value.Trim = "0" Or txtArt.Value.Trim = "" Then
            If ShowMessage Then MessageBox.Show("Bitte geben Sie eine Fledermausart an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtArt.Focus()
            Return False
        End If

        ' The duplicate check runs only for a new ringing whose Beringung_GUID_Daten is still
        ' empty. Editing an existing record skips it, so the record does not collide with its own
        ' ring number.
        If _IsNewBeringung And _Beringungen.Beringung_GUID_Daten.Trim = "" Then
            ' The two branches differ only in case handling: the Access branch wraps both sides in
            ' UPPER, so "ab12" matches a stored "AB12".
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess

                    ' Single quotes in the ring number are doubled, so a value like O'1 stays
                    ' inside the SQL string literal. Only rows of this module (cID_Modul) with
                    ' ID_FundTyp 540 are counted.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer) LIKE UPPER('" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "') AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & 540, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        If ShowMessage Then MessageBox.Show("Zu der angegebenen Ringnummer ist bereits eine Beringung in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtRingnummer.Focus()
                        Return False
                    End If

                Case Else
                    ' Here LIKE compares the ring number as stored, with no UPPER on either side.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer LIKE '" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "' AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & 540, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        If ShowMessage Then MessageBox.Show("Zu der angegebenen Ringnummer ist bereits eine Beringung in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtRingnummer.Focus()
                        Return False
                    End If

            End Select

        End If

        ' The same ring-number lookup is repeated against tblTrash, so a new ringing cannot reuse
        ' a number that is still in the recycle bin.
        If _IsNewBeringung And _Beringungen.Beringung_GUID_Daten.Trim = "" Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess

                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "UPPER(Ringnummer) LIKE UPPER('" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "') AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & 540, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        If ShowMessage Then MessageBox.Show("Zu der angegebenen Ringnummer ist bereits eine Beringung im Papierkorb vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtRingnummer.Focus()
                        Return False
                    End If

                Case Else
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "Ringnummer LIKE '" & txtRingnummer.Value.Replace(".", "").Trim.Replace("'", "''") & "' AND ID_AddIn=" & cID_Modul & " AND ID_FundTyp=" & 540, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        If ShowMessage Then MessageBox.Show("Zu der angegebenen Ringnummer ist bereits eine Beringung im Papierkorb vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtRingnummer.Focus()
                        Return False
                    End If

            End Select

        End If

        ' The plausibility warnings run only in interactive mode, so a silent call never blocks on
        ' a dialog.
        If ShowMessage Then
            ' The dot is turned into a comma before IsNumber and CDbl_DE, so "120.5" becomes
            ' "120,5". That value is 120.5, which is over 100 and triggers the Yes/No prompt. Any
            ' answer other than Yes focuses the field and returns False.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMasse.Value.Replace(".", ",")) Then If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtMasse.Value.Replace(".", ",")) > 100 Then If MessageBox.Show("Der angegebene Wert für das Feld 'Gewicht' ist sehr hoch." & vbNewLine & vbNewLine & "Möchten Sie diesen Wert dennoch übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then txtMasse.Focus() : Return False
            ' The forearm length uses the same 100 threshold and the same confirmation.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtUnterarmlaenge.Value.Replace(".", ",")) Then If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtUnterarmlaenge.Value.Replace(".", ",")) > 100 Then If MessageBox.Show("Der angegebene Wert für das Feld 'Länge Unterarm' ist sehr hoch." & vbNewLine & vbNewLine & "Möchten Sie diesen Wert dennoch übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then txtUnterarmlaenge.Focus() : Return False
            ' The fifth-finger length is the last measurement checked, again against 100.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtLange5Finger.Value.Replace(".", ",")) Then If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtLange5Finger.Value.Replace(".", ",")) > 100 Then If MessageBox.Show("Der angegebene Wert für das Feld 'Länge 5. Finger' ist sehr hoch." & vbNewLine & vbNewLine & "Möchten Sie diesen Wert dennoch übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then txtLange5Finger.Focus() : Return False
        End If

        ' Reached only after every mandatory check has passed and every warning has been
        ' confirmed.
        Return True
    End Function

    Public Sub DisableFilter()
        ' Only the flag on the details control is cleared. The stored filter values themselves
        ' stay as they are.
        CtlBatBaseDetails.Filter_Enabled = False
    End Sub

    ''' <summary>
    ''' True whenever at least one filter narrows the list.
    ''' </summary>
    Private ReadOnly Property FilterEigenschaften As Boolean
        Get
            ' The three strings are concatenated, so the result is "" only when the observer GUID,
            ' the location GUID and the ring-number filter are all empty. Species 0 and the
            ' default mode complete the "no filter" case.
            If CtlBatBaseDetails.Filter_GUID_Beobachter & CtlBatBaseDetails.Filter_GUID_Ort & _Filter_Ringnummer = "" And CtlBatBaseDetails.Filter_ID_Art = 0 And CtlBatBaseDetails.Filter_Modus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde Then Return False
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Every field is reset to the value that CheckStoreData reports as missing. The list of old
    ''' ring numbers is cleared as well.
    ''' </summary>
    Private Sub ClearForm()
        cboGeschlecht.Value = 0
        txtAlter.Value = 0
        txtArt.Value = 0
        txtBemerkung.Value = ""
        ' An empty GUID in standard format, not an empty string, marks "no ringer".
        txtBeringer.Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        txtBeringungsdatum.Text = ""
        txtGeburtsdatum.Value = ""
        txtHabitat.Value = 0
        txtMasse.Value = ""
        ' The location uses the same empty-GUID convention as the ringer.
        txtOrt.Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        txtQuartier.Value = 0
        txtReproduktion.Value = 0
        txtUnterarmlaenge.Value = ""
        txtLange5Finger.Value = ""
        txtRingnummer.Value = ""
        txtZustand.Value = 0
        txtBiotop.Value = 0
        txtArtDeutsch.Value = ""
        txtArtWissenschaftlich.Value = ""
        chkKarteGesendet.Checked = False
        lstAlteRingnummern.Items.Clear()
    End Sub

    ''' <summary>
    ''' Sets the read-only flags and button states from CanEditBeringung, CanEdit and the current
    ''' _Beringungen. The result depends only on those inputs, so it can be called again after any
    ''' of them changes.
    ''' </summary>
    Private Sub RefreshButtons()
        ' These three fields are read-only whatever the permissions.
        txtGeburtsdatum.IsReadOnly = True
        txtArtDeutsch.IsReadOnly = True
        txtArtWissenschaftlich.IsReadOnly = True

        ' Every editable ringing field and its lookup button follow CanEditBeringung together.
        txtRingnummer.IsReadOnly = Not CanEditBeringung
        txtBeringer.IsReadOnly = Not CanEditBeringung
        txtOrt.IsReadOnly = Not CanEditBeringung
        txtBeringungsdatum.ReadOnly = Not CanEditBeringung
        txtArt.IsReadOnly = Not CanEditBeringung
        txtAlter.IsReadOnly = Not CanEditBeringung
        txtBemerkung.IsReadOnly = Not CanEditBeringung
        txtHabitat.IsReadOnly = Not CanEditBeringung
        txtMasse.IsReadOnly = Not CanEditBeringung
        txtQuartier.IsReadOnly = Not CanEditBeringung
        txtReproduktion.IsReadOnly = Not CanEditBeringung
        txtUnterarmlaenge.IsReadOnly = Not CanEditBeringung
        txtLange5Finger.IsReadOnly = Not CanEditBeringung
        txtZustand.IsReadOnly = Not CanEditBeringung
        txtBiotop.IsReadOnly = Not CanEditBeringung
        cboGeschlecht.IsReadOnly = Not CanEditBeringung

        txtRingnummer.IsButtonEnabled = CanEditBeringung
        txtBeringer.IsButtonEnabled = CanEditBeringung
        txtOrt.IsButtonEnabled = CanEditBeringung
        cmdBeringungsdatum.Enabled = CanEditBeringung
        txtArt.IsButtonEnabled = CanEditBeringung
        txtAlter.IsButtonEnabled = CanEditBeringung
        txtBemerkung.IsButtonEnabled = CanEditBeringung
        txtHabitat.IsButtonEnabled = CanEditBeringung
        txtMasse.IsButtonEnabled = CanEditBeringung
        txtQuartier.IsButtonEnabled = CanEditBeringung
        txtReproduktion.IsButtonEnabled = CanEditBeringung
        txtUnterarmlaenge.IsButtonEnabled = CanEditBeringung
        txtLange5Finger.IsButtonEnabled = CanEditBeringung
        txtZustand.IsButtonEnabled = CanEditBeringung
        txtBiotop.IsButtonEnabled = CanEditBeringung
        cboGeschlecht.IsButtonEnabled = CanEditBeringung
        chkKarteGesendet.Enabled = CanEditBeringung

        ' Both map buttons start disabled, and each is enabled below only when the loaded data
        ' supports it.
        cmdShowInMapBeringung.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        cmdShowInMapFlugstrecke.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        ' When no ringing is loaded, both map buttons stay disabled.
        If Not _Beringungen Is Nothing Then
            If _Beringungen.Flugstrecke_Laenge > 0 Then cmdShowInMapFlugstrecke.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            If _Beringungen.HasBeringung Then cmdShowInMapBeringung.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If

        ' Adding a recapture (Wiederfund) depends on CanEdit rather than CanEditBeringung, and it
        ' also needs a ring number. It can therefore be allowed while the ringing itself is
        ' locked.
        If txtRingnummer.Value.Trim <> "" And CanEdit Then cmdAddWiederfund.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True Else cmdAddWiederfund.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        ' Data maintenance follows CanEdit alone.
        If CanEdit Then cmdDatenpflege.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True Else cmdDatenpflege.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
    End Sub

End Class
End Namespace
