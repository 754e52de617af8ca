' Fills the Wiederfund edit form in one of three modes, checks its ring number and date before
' storing, and resets every field to a blank state. LoadData picks the mode by precedence: an
' initial ring number means adding, otherwise a duplicate GUID means copying another record,
' otherwise the record in _GUID_Daten is edited. Each branch calls ClearForm before filling
' anything, so values from an earlier load never carry over. In every branch it then calls
' RefreshButtons and sets focus last. CheckStoreData reports only the first failed check and moves
' focus to that field.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components

Namespace BatBase
Partial Public Class frmEditWiederfund
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


    Public Sub LoadData()

        ' Holds the remembered values from the last Wiederfund entry, read in add mode when the
        ' matching remember option is on.
        Dim objRem As New BaseClasses.clsBatBaseDataNotice(_App)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' The add mode wins if both an initial ring number and a duplicate GUID are set, because
        ' the duplicate GUID is tested only in the ElseIf.
        If _Init_Ringnummer.Trim <> "" Then
            Me.Text = "Wiederfund hinzufügen"

            ' Built with empty identifiers, so the form holds a fresh object instead of a loaded
            ' record.
            _Beringung = New BaseClasses.clsBatBaseBeobachtung(_App, "", "")

            ClearForm()

            Call CheckCombo(txtArt, Init_ID_Art)

            If _Init_Ringnummer.Trim <> "" Then
                txtRingnummer.Value = _Init_Ringnummer.Trim
                RefreshButtons()
                txtBeringer.Focus()
            Else
                txtRingnummer.Value = ""
                RefreshButtons()
                txtRingnummer.Focus()
            End If

            ' IIf evaluates both arguments before choosing, so the remembered value is read even
            ' when the option is off, and then "" is passed instead.
            Call CheckCombo(txtBeringer, CStr(IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememFinder, objRem.Wiederfund_GUID_Beobachter, "")))
            Call CheckCombo(txtOrt, CStr(IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememOrt, objRem.Wiederfund_GUID_Ort, "")))
            Call CheckCombo(txtQuartier, CStr(IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememQuartier, objRem.Wiederfund_ID_Quartiertyp, "")))
            Call CheckCombo(txtBeringer, CStr(IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememFinder, objRem.Wiederfund_GUID_Beobachter, "")))

            ' With the option off the date stays empty, as ClearForm left it.
            If _App.Optionen.BatBaseSettings.IsWiederfundRememDatum = True Then
                If objRem.Wiederfund_Datum Is Nothing = True Then
                    txtBeringungsdatum.Text = ""
                Else
                    txtBeringungsdatum.Text = objRem.Wiederfund_Datum.Value.ToString("dd.MM.yyyy")
                End If
            End If


            ' An explicit gender greater than 0 overrides the remembered one, and 0 or a negative
            ' value falls back to the remember setting.
            If Init_ID_Geschlecht > 0 Then
                Call CheckCombo(txtGeschlecht, Init_ID_Geschlecht)
            Else

                Call CheckCombo(txtGeschlecht, CStr(IIf(_App.Optionen.BatBaseSettings.IsWiederfundRememGeschlecht, objRem.Wiederfund_ID_Geschlecht, "")))
            End If
            Call CheckCombo(txtAlter, "")
            ' Matches the Nachweistyp default that ClearForm sets.
            Call CheckCombo(txtNachweistyp, 83)
            Call CheckCombo(txtReproduktion, "")
            Call CheckCombo(txtHabitat, "")
            Call CheckCombo(txtBiotop, "")
            Call CheckCombo(txtZustand, "")
            Call CheckCombo(txtKoerperseite, "")
            Call CheckCombo(txtVerletzung, "")
            Call CheckCombo(txtAktuellerZustand, "")
            Call CheckCombo(txtUnklareMeldung, "")
        ElseIf _GUID_Daten_Duplicate.Trim <> "" Then
            Me.Text = "Wiederfund duplizieren"

            ' The source record is read into its own object, and its values are copied to the
            ' controls, while _Beringung is again a fresh empty object.
            Dim objDuplicate As New BaseClasses.clsBatBaseBeobachtung(_App, _GUID_Daten_Duplicate, "")

            _Beringung = New BaseClasses.clsBatBaseBeobachtung(_App, "", "")

            ClearForm()

            With objDuplicate
                txtRingnummer.Value = .Ringnummer
                txtBeringungsdatum.Text = ""
                ' A missing date leaves the field empty, and a present one is written as
                ' dd.MM.yyyy, for example 05.07.2021.
                If .Datum Is Nothing = False Then
                    txtBeringungsdatum.Text = .Datum.Value.ToString("dd.MM.yyyy")
                End If
                txtMasse.Value = clsGlobalFunctions.NZ(.Masse, "")
                txtUnterarmlaenge.Value = clsGlobalFunctions.NZ(.LenUnterarm, "")
                txtLaenge5Finger.Value = clsGlobalFunctions.NZ(.Len5Finger, "")
                txtBemerkung.Value = .Bemerkung

                Call CheckCombo(txtBeringer, .GUID_Beobachter)
                Call CheckCombo(txtOrt, .GUID_Ort)
                Call CheckCombo(txtArt, .ID_Art)
                Call CheckCombo(txtGeschlecht, .Zusatz.Geschlecht)
                Call CheckCombo(txtAlter, .ID_Alter)
                Call CheckCombo(txtReproduktion, .ID_Reproduktion)
                Call CheckCombo(txtNachweistyp, .ID_Nachweistyp)
                Call CheckCombo(txtQuartier, .ID_Quartiertyp)
                Call CheckCombo(txtHabitat, .ID_Habitat)
                Call CheckCombo(txtBiotop, .Zusatz.ID_Biotop)
                Call CheckCombo(txtZustand, .ID_Verhalten)
                Call CheckCombo(txtKoerperseite, .Zusatz.ID_Koerperseite)
                Call CheckCombo(txtVerletzung, .Zusatz.ID_Verletzung)
                Call CheckCombo(txtAktuellerZustand, .Zusatz.ID_AktuellerZustand)
                Call CheckCombo(txtUnklareMeldung, .Zusatz.ID_UnklareMeldung)
                chkKarteSended.Checked = .Zusatz.Flag_Benachrichtigt

                RefreshButtons()
                txtBeringer.Focus()


            End With


        Else

            Me.Text = "Wiederfund bearbeiten"

            ' Edit mode loads the existing record by its GUID, and that same object stays in
            ' _Beringung.
            _Beringung = New BaseClasses.clsBatBaseBeobachtung(_App, _GUID_Daten, "")

            ClearForm()

            With _Beringung

                txtRingnummer.Value = .Ringnummer
                txtBeringungsdatum.Text = ""
                If .Datum Is Nothing = False Then
                    txtBeringungsdatum.Text = .Datum.Value.ToString("dd.MM.yyyy")
                End If

                txtMasse.Value = clsGlobalFunctions.NZ(.Masse, "")
                txtUnterarmlaenge.Value = clsGlobalFunctions.NZ(.LenUnterarm, "")
                txtLaenge5Finger.Value = clsGlobalFunctions.NZ(.Len5Finger, "")
                txtBemerkung.Value = .Bemerkung

                ' Each combo here is passed an empty value; only the text fields, the date and the
                ' notification flag are taken from the loaded record.
                Call CheckCombo(txtBeringer, "")
                Call CheckCombo(txtOrt, "")
                Call CheckCombo(txtArt, "")
                Call CheckCombo(txtGeschlecht, "")
                Call CheckCombo(txtAlter, "")
                Call CheckCombo(txtReproduktion, "")
                Call CheckCombo(txtNachweistyp, "")
                Call CheckCombo(txtQuartier, "")
                Call CheckCombo(txtHabitat, "")
                Call CheckCombo(txtBiotop, "")
                Call CheckCombo(txtZustand, "")
                Call CheckCombo(txtKoerperseite, "")
                Call CheckCombo(txtVerletzung, "")
                Call CheckCombo(txtAktuellerZustand, "")
                Call CheckCombo(txtUnklareMeldung, "")
                chkKarteSended.Checked = .Zusatz.Flag_Benachrichtigt

                RefreshButtons()
                txtBeringer.Focus()
            End With

        End If

        ' The wait cursor is reset only after whichever branch ran has finished.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns True only when both the ring number and the date pass; with ShowMessage False the
    ''' failing field still gets focus, but no box appears.
    ''' </summary>
    Private Function CheckStoreData(Optional ShowMessage As Boolean = True) As Boolean

        ' ======================================================================================
        '   Prüfen ob alle Daten korrekt eingegeben wurden
        ' --------------------------------------------------------------------------------------

        '   Prüfung Ringnummer
        If txtRingnummer.Value.Replace(".", "").Trim = "" Then
            ' Dots are removed before the empty test, so an input of only dots and spaces, such as
            ' " . . ", counts as missing.
            If ShowMessage = True Then MessageBox.Show("Bitte geben Sie eine Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtRingnummer.Focus()
            Return False
        End If


        '   Prüfung Datum
        Dim okDatum As Boolean = True
        ' A date made only of dots and blanks fails first, before IsDate is tried.
        If txtBeringungsdatum.Text.Replace(".", "").Trim = "" Then
            okDatum = False
        End If
        If okDatum = True Then
            If IsDate(txtBeringungsdatum.Text.Trim) = False Then okDatum = False
        End If
        If okDatum = True Then
            ' After underscores are removed, fewer than 10 characters fails, so "1.2.2020" (8
            ' characters) is rejected even though IsDate accepts it, and only the full dd.MM.yyyy
            ' form passes.
            If txtBeringungsdatum.Text.Replace("_", "").Trim.Length < 10 Then okDatum = False
        End If
        If okDatum = True Then
            ' The date is compared with Now, including the time, so today passes but any later day
            ' fails.
            If CDate(txtBeringungsdatum.Text.Replace("_", "").Trim) > Now Then okDatum = False
        End If

        If okDatum = False Then
            If ShowMessage = True Then MessageBox.Show("Bitte geben Sie ein gültiges Wiederfunddatum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtBeringungsdatum.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resets all input controls: the GUID combos to the empty GUID string, the numeric combos to
    ''' 0, the texts to "", and the notification flag to unchecked.
    ''' </summary>
    Private Sub ClearForm()

        ' ======================================================================================
        '   Formular löschen
        ' --------------------------------------------------------------------------------------

        '   Felder löschen
        txtArt.Value = 0
        txtBemerkung.Value = ""
        txtBeringer.Value = Guid.Empty.ToString
        txtBeringungsdatum.Text = ""
        txtHabitat.Value = 0
        txtMasse.Value = ""
        txtOrt.Value = Guid.Empty.ToString
        txtQuartier.Value = 0
        txtReproduktion.Value = 0
        ' Nachweistyp is the only combo reset to a nonzero value, and it is the same value
        ' LoadData sets in add mode.
        txtNachweistyp.Value = 83
        txtUnterarmlaenge.Value = ""
        txtLaenge5Finger.Value = ""
        txtRingnummer.Value = ""
        txtZustand.Value = 0
        txtBiotop.Value = 0
        txtVerletzung.Value = 0
        txtKoerperseite.Value = 0
        txtAktuellerZustand.Value = 0
        txtUnklareMeldung.Value = 0
        chkKarteSended.Checked = False

    End Sub

End Class
End Namespace
