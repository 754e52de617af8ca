' Keeps the control's input fields, observation buttons and lock button in step with whether
' editing is allowed, and resets the form to empty values. RefreshEnabled derives read-only and
' button states from CanEdit, then, for records where Aufnahme_IsNew is false, sets cmdLock from
' IsLocked and the current user's rights. ClearForm empties every field, resets date types and
' combo selections, and ends by calling RefreshEnabled, so a cleared form always shows the lock
' state and editability that are current at that moment.
Partial Public Class Fischkataster
    Inherits System.Windows.Forms.UserControl

#Region "Member"
#End Region

#Region "Funktionen"
    Private Sub RefreshEnabled()
        ' CanEdit is read once here, so every field below gets the same editability even if the
        ' value changes during the method.
        Dim blnEditable = CanEdit
        txtObereFischereibehoerde.IsReadOnly = Not (blnEditable)
        txtDatumGenehmigung.IsReadOnly = Not (blnEditable)
        txtDatumGenehmigung.IsButtonEnabled = blnEditable
        txtAktenzeichen.IsReadOnly = Not (blnEditable)
        ' Typing into the water field is always blocked; only its button follows blnEditable, so
        ' when editing is off neither typing nor the button is available.
        txtGewaesser.IsReadOnly = True
        txtGewaesser.IsButtonEnabled = blnEditable
        txtAbschnitt.IsReadOnly = Not (blnEditable)
        txtStreckenlaenge.IsReadOnly = Not (blnEditable)
        txtStreckenbreite.IsReadOnly = Not (blnEditable)
        txtLagebeschreibung.IsReadOnly = Not (blnEditable)
        ' Like txtGewaesser, the coordinate text can never be typed in; only its button follows
        ' editability.
        txtKoordinate.IsReadOnly = True
        txtKoordinate.IsButtonEnabled = blnEditable
        txtToleranz.IsReadOnly = Not (blnEditable)
        txtToleranz.IsButtonEnabled = blnEditable
        txtAnlass.IsReadOnly = Not (blnEditable)
        txtAnlass.IsButtonEnabled = blnEditable
        txtAnlassSonstiges.IsReadOnly = Not (blnEditable)
        txtProbestellenID.IsReadOnly = Not (blnEditable)
        txtBefischer.IsReadOnly = Not (blnEditable)
        txtBefischer.IsButtonEnabled = blnEditable
        txtDatumBefischung.IsReadOnly = Not (blnEditable)
        txtDatumBefischung.IsButtonEnabled = blnEditable
        txtWeitereBefischer.IsReadOnly = Not (blnEditable)
        txtGeraet.IsReadOnly = Not (blnEditable)
        txtStromart.IsReadOnly = Not (blnEditable)
        txtStromart.IsButtonEnabled = blnEditable
        txtFangeffektivitaet.IsReadOnly = Not (blnEditable)
        txtErfassungstyp.IsReadOnly = Not (blnEditable)
        txtErfassungstyp.IsButtonEnabled = blnEditable
        txtNachweistyp.IsReadOnly = Not (blnEditable)
        txtNachweistyp.IsButtonEnabled = blnEditable
        txtHerkunft.IsReadOnly = Not (blnEditable)
        txtHerkunft.IsButtonEnabled = blnEditable
        txtHerausgabe.IsReadOnly = Not (blnEditable)
        txtHerausgabe.IsButtonEnabled = blnEditable
        txtVerwendung.IsReadOnly = Not (blnEditable)
        txtVerwendung.IsButtonEnabled = blnEditable
        txtBemerkungen.IsReadOnly = Not (blnEditable)
        ' CanEdit is read again rather than reusing blnEditable; Krypton buttons take the
        ' ButtonEnabled enum, not a Boolean, hence the two explicit branches.
        If Not (CanEdit) Then
            cmdBeobachtungAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdBeobachtungAddNegativ.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdBeobachtungAddNichtKartiert.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdBeobachtungAddBeifangFische.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdBeobachtungAddBeifangWirbellose.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        Else
            cmdBeobachtungAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdBeobachtungAddNegativ.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdBeobachtungAddNichtKartiert.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdBeobachtungAddBeifangFische.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdBeobachtungAddBeifangWirbellose.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        End If
        ' strHint is passed by the rights check below, but its resulting value is not used in this
        ' method.
        Dim strHint = ""
        ' New records skip all lock handling, so cmdLock keeps whatever visibility and check state
        ' it already had.
        If Not (Aufnahme_IsNew) Then
            ' A locked record always shows a checked lock button; the plain And evaluates
            ' HasRights even when AllowLockItems is False, and only when both hold does the
            ' tooltip offer unlocking.
            If IsLocked() Then
                cmdLock.Visible = True
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
                If _App.UserRights.AllowLockItems And _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditLockStatus, "", strHint, "") Then
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv, hier klicken um den Änderungsschutz auszuschalten"
                Else
                    cmdLock.ToolTipTitle = "Änderungsschutz aktiv"
                End If
            Else
                ' An unlocked record only becomes visible when the user may change the lock
                ' status; otherwise Visible is left as it was. Here _App is checked for Nothing
                ' before its rights are read.
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
                If _App IsNot Nothing AndAlso (_App.UserRights.AllowLockItems And _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditLockStatus, "", strHint, "")) Then
                    cmdLock.ToolTipTitle = "Änderungsschutz nicht aktiv, hier klicken um den Änderungsschutz einzuschalten"
                    cmdLock.Visible = True
                End If
            End If
        End If
    End Sub

    Private Sub ClearForm()
        'Allgemeine Angaben
        txtObereFischereibehoerde.Value = ""
        ' The type is reset to Datum before the value is emptied, so the field is a date input
        ' again after clearing.
        txtDatumGenehmigung.Type = Standard.Controls.Eingabe.eType.Datum
        txtDatumGenehmigung.Value = ""
        txtAktenzeichen.Value = ""
        txtGewaesser.Value = ""
        txtAbschnitt.Value = ""
        txtStreckenlaenge.Value = ""
        txtStreckenbreite.Value = ""
        txtLagebeschreibung.Value = ""
        txtKoordinate.Value = ""
        txtAnlassSonstiges.Value = ""
        txtProbestellenID.Value = ""
        ' Combo fields are reset through CheckCombo, with "0" for most and "" for txtBefischer and
        ' txtHerkunft.
        CheckCombo(txtAnlass, "0")

        'Bestandsangaben
        txtDatumBefischung.Type = Standard.Controls.Eingabe.eType.Datum
        txtDatumBefischung.Value = ""
        txtWeitereBefischer.Value = ""
        txtGeraet.Value = ""
        txtFangeffektivitaet.Value = ""
        txtBemerkungen.Value = ""
        CheckCombo(txtBefischer, "")
        CheckCombo(txtStromart, "0")
        CheckCombo(txtErfassungstyp, "0")
        CheckCombo(txtToleranz, "0")
        CheckCombo(txtNachweistyp, "0")
        CheckCombo(txtHerausgabe, "0")
        CheckCombo(txtVerwendung, "0")

        CheckCombo(txtHerkunft, "")

        ' Called last so read-only and button states match CanEdit after all values are cleared.
        RefreshEnabled()
    End Sub

#End Region
End Class
