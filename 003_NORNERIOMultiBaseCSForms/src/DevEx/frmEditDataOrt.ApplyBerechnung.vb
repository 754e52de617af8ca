' Partial form logic for editing a location field: it validates the chosen field and value before
' applying, fits the form height to its layout, and manages a long-running calculation.
' BerechnungStarten and BerechnungBeenden bracket a run and share the _BerechnungLaeuft,
' _BerechnungAbbrechen and _AbbrechenErgebnis fields. While a run is active, BerechnungAbgebrochen
' pumps the message loop so that Cancel clicks and close attempts can reach
' BerechnungAbbrechenFragen. Any abort the user confirms there is picked up at the next poll.
Namespace DevEx
Partial Public Class frmEditDataOrt
    Inherits Standard.Controls.DevEx.frmBase

#Region " Eigenschaften, Private Variablen "
#End Region


    ''' <summary>
    ''' Grows or shrinks the form by the gap between the layout's minimum height and its client
    ''' height, but never below _StartHoehe. Example: Height 400, MinSize 350 and ClientSize 300
    ''' give 400 + 50 = 450.
    ''' </summary>
    Private Sub HoeheAnInhaltAnpassen()
        If Not Visible OrElse LayoutMain Is Nothing Then Exit Sub

        Dim Hoehe As Integer
        Hoehe = Height + (Root.MinSize.Height - LayoutMain.ClientSize.Height)

        If Hoehe < _StartHoehe Then Hoehe = _StartHoehe
        If Not Hoehe = Height Then Height = Hoehe
    End Sub

    Private Sub cboDetailField_ValueChanged() Handles cboField.ValueChanged
        ' Skips the refill while the list is dropped down, so FillValues runs only once a
        ' selection is committed.
        If cboField.IsDroppedDown = True Then Exit Sub
        FillValues()
    End Sub

    Private Function CheckDataForApply() As Boolean
        ' Returns False without a message while the value popup is open, so the click that closes
        ' the popup does not also apply.
        If txtWert.IsPopupOpen = True Then Return False
        If CInt(cboField.Value) = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataFieldOrte.NONE Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert",
                                                                        "Die Daten konnten nicht gespeichert werden:" & vbNewLine & vbNewLine &
                                                                        "Bitte wählen Sie ein Feld aus der Liste aus.",
                                                                        _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If
        ' Closes the popup before IsTextValid is read. The value is checked only when its layout
        ' item is shown.
        txtWert.ClosePopup(False)
        If itemWert.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
            If txtWert.IsTextValid = False Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert",
                                                                            "Die Daten konnten nicht gespeichert werden:" & vbNewLine & vbNewLine &
                                                                            "Bitte wählen Sie einen Wert aus der Liste aus.",
                                                                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If CheckDataForApply() = False Then Exit Sub
        SaveData(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataFieldOrte.NONE, "", False)
    End Sub

    Private Sub BerechnungStarten()
        _BerechnungAbbrechen = False
        _BerechnungLaeuft = True
        ' Saves the Cancel button's DialogResult and sets it to None, so pressing Cancel during a
        ' run raises the confirm prompt instead of closing the dialog.
        _AbbrechenErgebnis = FormFooter.CancelButton.DialogResult
        FormFooter.CancelButton.DialogResult = Windows.Forms.DialogResult.None
        cboField.Enabled = False
        txtWert.Enabled = False
        txtWertText.Enabled = False
    End Sub

    Private Sub BerechnungBeenden()
        ' Does nothing unless a run is active, so a second call cannot overwrite the restored
        ' Cancel result.
        If Not _BerechnungLaeuft = True Then Exit Sub
        _BerechnungLaeuft = False
        _BerechnungAbbrechen = False
        FormFooter.CancelButton.DialogResult = _AbbrechenErgebnis
        ' Clears any DialogResult set during the run, so the form stays open after the calculation
        ' ends.
        If Not DialogResult = Windows.Forms.DialogResult.None Then DialogResult = Windows.Forms.DialogResult.None
        cboField.Enabled = True
        txtWert.Enabled = True
        txtWertText.Enabled = True
        FormFooter.ProgressVisible = False
    End Sub

    Private Function BerechnungAbgebrochen() As Boolean
        ' Lets queued UI events run, such as a Cancel click or close request, before the abort
        ' flag is read. Otherwise it advances the progress bar by one step.
        System.Windows.Forms.Application.DoEvents()
        If _BerechnungAbbrechen = True Then Return True
        If FormFooter.ProgressVisible = True Then FormFooter.ProgressPerformStep()
        Return False
    End Function

    Private Sub BerechnungAbbrechenFragen()
        Dim Ergebnis As System.Windows.Forms.DialogResult
        Ergebnis = Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Berechnung abbrechen?",
            "Möchten Sie die Berechnung wirklich abbrechen?" & vbNewLine & vbNewLine &
            "Die bereits berechneten Orte bleiben gespeichert.",
            _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        ' Only sets the flag. The running calculation stops when it next calls
        ' BerechnungAbgebrochen.
        If Ergebnis = Windows.Forms.DialogResult.Yes Then _BerechnungAbbrechen = True
    End Sub

    Private Sub frmEditDataOrt_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not _BerechnungLaeuft = True Then Exit Sub
        ' Blocks closing during a run. After a confirmed abort, the user must close again once the
        ' run has ended.
        e.Cancel = True
        BerechnungAbbrechenFragen()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        If _BerechnungLaeuft = True Then
            BerechnungAbbrechenFragen()
        Else
            ' Returns OK if anything was saved earlier, so the caller can tell that data changed
            ' even though the dialog was cancelled.
            If Not _HasSaved Then
                DialogResult = Windows.Forms.DialogResult.Cancel
            Else
                DialogResult = Windows.Forms.DialogResult.OK
            End If
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the value would clear the field and the user declines. That happens
    ''' for a non-numeric value in a numeric field, or for a blank value or a GUID equal to
    ''' Guid.Empty in any other field. All other input returns True with no prompt.
    ''' </summary>
    Private Function CheckDeleteData(ByVal Value As String, ByVal IsFieldNumeric As Boolean) As Boolean
        If IsFieldNumeric = True Then
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                If Not Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?",
                    "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?",
                    _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then Return False
                Return True
            End If
        Else
            If Value.Trim = "" Then
                If Not Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?",
                    "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?",
                    _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then Return False
                Return True
            ElseIf Standard.Components.clsGlobalFunctions.IsGUID(Value.Trim) = True Then
                If Standard.Components.clsGlobalFunctions.GUID_Equal(Value, Guid.Empty.ToString) = True Then
                    If Not Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?",
                        "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?",
                        _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then Return False
                    Return True
                End If
            End If
        End If
        Return True
    End Function

End Class
End Namespace
