' Implements a dialog that changes the current user's password. Assigning Application stores the
' application object and loads the form icon from its resources. Once the form is shown, focus
' goes to the old-password box. The OK handler checks the old password, requires a non-empty new
' password and a matching confirmation, then sets and stores the new password. If storing fails,
' it re-applies the old password and compares the resulting hash with the one saved beforehand.
' Each handler catches exceptions and writes them to the application's error log instead of
' passing them on.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
''' <summary>
''' Dialog zum Ändern eines Kennworts
''' </summary>
Public Class frmEditLogin

#Region "Konstanten"

    ''' <summary>
    ''' Passed to every AddErrorLog call in this form as its source; the handler name is passed as a
    ''' separate argument.
    ''' </summary>
    Private Const cErrorSource = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul = "frmEditLogin"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Starts as a fresh clsApplication, so _App is never Nothing before the caller assigns
    ''' Application; the setter replaces this instance.
    ''' </summary>
    Private _App As New clsApplication
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' InitForm reads _App, so it must run after the assignment above; it runs again on
            ' every reassignment.
            InitForm()
        End Set
    End Property

#End Region

    Private Sub InitForm()
        Try
            ' Icon laden
            Me.Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.e100_Users)
        Catch ex As Exception
            ' If the icon cannot be loaded, the form keeps its current icon and only the log
            ' records the failure.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "InitForm", 0, 0, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Shown fires after the form is first displayed, when the editor can actually take focus.
    ''' </summary>
    Private Sub frmEditLogin_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Fokus setzen
            txtOld.FocusEditor()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "frmEditLogin_Shown", 0, 0, "", False)
        End Try

    End Sub
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            ' Handed to Store, which can fill in extra detail; on failure, non-empty detail is
            ' appended to the error message.
            Dim sErg = ""
            ' wenn Passwort nicht stimmt
            If _App.User.CheckPWD(txtOld.Value) = False Then
                ' Benutzer informieren
                clsTaskDialog.ZeigeMeldung(Nothing, "Altes Kennwort fehlt",
                                           "Bitte geben Sie das alte Kennwort ein.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                ' Fokus wieder zurücksetzen
                txtOld.FocusEditor()
                ' fertig
                Exit Sub
            End If

            ' Checked only after the old password has been verified, so the user fixes fields in
            ' order: old, new, confirmation.
            If txtNew1.Value = "" Then
                ' Benutzer informieren
                clsTaskDialog.ZeigeMeldung(Nothing, "Neues Kennwort fehlt",
                                                     "Bitte geben Sie das neue Kennwort ein.",
                                           _App.Version.AppTitle,
                                                     MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                ' Fokus wieder zurücksetzen
                txtNew1.FocusEditor()
                ' Abbruch
                Exit Sub
            End If

            ' The confirmation must equal the new value exactly, or the dialog stops here and
            ' focuses the confirmation box.
            If txtNew1.Value <> txtNew2.Value Then
                ' Benutzer informieren
                clsTaskDialog.ZeigeMeldung(Nothing, "Kennwortbestätigung fehlt",
                                                     "Bitte geben Sie das neue Kennwort zur Sicherheit erneut ein.",
                                           _App.Version.AppTitle,
                                                     MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                ' Fokus wieder zurücksetzen
                txtNew2.FocusEditor()
                ' fertig
                Exit Sub
            End If

            ' Passwort wechseln, aktuellen Passwort-Hash sichern
            ' Rollback prüft danach, dass der Hash wiederhergestellt wurde --> string-Vergleich
            Dim sOldHash = _App.User.PasswordHash

            ' A False result is reported as the new password matching the old one. Nothing has
            ' been stored at this point, so no rollback is needed.
            If _App.User.SetNewPassword(txtNew1.Value, True) = False Then
                ' Benutzer informieren
                clsTaskDialog.ZeigeMeldung(Nothing, "Kennwort unverändert",
                                           "Das neue Kennwort ist identisch mit dem bisherigen. Bitte wählen Sie ein anderes Kennwort.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                ' Fokus wieder zurücksetzen
                txtNew1.FocusEditor()
                ' fertig
                Exit Sub
            End If

            ' prüfen, ob gespeichert wird
            If _App.User.Store(sErg) Then
                ' Ergebnis zurückmelden
                Me.DialogResult = DialogResult.OK
                ' Dialog schliessen
                Me.Close()
                ' Meldung
                clsTaskDialog.ZeigeMeldung(Nothing, "Kennwort geändert",
                                          "Das Kennwort wurde erfolgreich geändert.",
                                          _App.Version.AppTitle,
                                          MessageBoxButtons.OK,
                                          MessageBoxIcon.Information,
                                          MessageBoxDefaultButton.Button1)
            Else
                ' --- Direkter Rollback ---
                ' Ursprünglichen Passwort-Hash vollständig wiederherstellen,
                ' damit spätere Änderungen am Benutzer nicht versehentlich
                ' das (nicht persistente) neue Kennwort übernehmen.
                _App.User.SetNewPassword(txtOld.Value, False)

                ' Kontrolle: Hash muss dem alten entsprechen
                If Not String.Equals(_App.User.PasswordHash.Trim(), sOldHash.Trim(), StringComparison.OrdinalIgnoreCase) Then
                    ' A mismatch after the rollback is only logged; the hashes are compared
                    ' trimmed and case-insensitively. Either way, the user still sees the generic
                    ' failure message below. For example, if Store returns detail text X, the
                    ' message becomes the failure sentence, two line breaks, then X.
                    _App.AddErrorLog("Der Kennwort-Hash ließ sich nach dem gescheiterten Speichern nicht auf den gespeicherten Stand zurücksetzen.",
                                     cErrorSource, cErrorModul, "FormFooter_OKButtonClick", 0, 0, "", False)
                End If

                ' Zusatz-Text zum Fehler
                If sErg <> "" Then sErg = vbCrLf & vbCrLf & sErg

                ' Fehlermeldung
                clsTaskDialog.ZeigeMeldung(Nothing, "Kennwort nicht geändert",
                                           "Das Kennwort konnte nicht geändert werden." & sErg,
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            ' An exception here, including one from Store, is only logged: no message box appears,
            ' and the dialog stays open with whatever password state the user object had reached.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_OKButtonClick", 0, 0, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Cancel before closing, so the caller can tell a cancelled dialog from a successful
    ''' change.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Try
            ' Abbruch
            Me.DialogResult = DialogResult.Cancel
            ' Dialog schliessen
            Me.Close()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_CancelButtonClick", 0, 0, "", False)
        End Try
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        Try
            ' Opens the same help context as the title-bar help button below.
            _App.System.ShowHelp(clsEnums.eHelpContext.Benutzerverwaltung, "")
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_HelpButtonClick", 0, 0, "", False)
        End Try
    End Sub


    ''' <summary>
    ''' Handles the title bar's help button, which the footer help button duplicates.
    ''' </summary>
    Private Sub frmEditLogin_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Try
            _App.System.ShowHelp(clsEnums.eHelpContext.Benutzerverwaltung, "")
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "frmEditLogin_HelpButtonClicked", 0, 0, "", False)
        End Try
        ' Set outside the Try, so even if ShowHelp fails, the form does not switch to the standard
        ' WinForms click-for-help mode.
        e.Cancel = True
    End Sub
End Class
End Namespace
