' A dialog lets the signed-in user change their password. Assigning the Application property
' replaces the default application object and sets the form icon from its resources. On OK, the
' old password is checked, the new one must be non-empty and typed twice identically, and the user
' object then sets and stores it. Each failed check warns and focuses the offending field. Every
' handler sends exceptions to the application's error log instead of raising them. Help from the
' footer or the title bar opens the user-management help topic.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmEditLogin
    Const cErrorSource = "NORNERIO.MultiBaseCS.Forms"
    Const cErrorModul = "frmEditLogin"

    ''' <summary>
    ''' Holds a fresh application object until the Application property replaces it, so handlers
    ''' have an object to call before assignment.
    ''' </summary>
    Private _App As New clsApplication
    Public Property Application() As clsApplication
        Set(ByVal Value As clsApplication)
            _App = Value
            ' The icon comes from the assigned application's resources, so it is reloaded on each
            ' assignment.
            InitForm()
        End Set
        Get
            Return _App
        End Get
    End Property

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Try
            ' Cancel lets the caller tell an abort apart from a successful change, which returns
            ' OK.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch exc As Exception
            _App.AddErrorLog(exc.Message, cErrorSource, cErrorModul, "FormFooter_CancelButtonClick", 0, 0, "", False)
        End Try
    End Sub

    Private Sub InitForm()
        Try
            Me.Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.force_password_change)

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "InitForm", 0, 0, "", False)
        End Try
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try

            ' Only Store fills this; if SetNewPassword fails it stays empty and just the generic
            ' message appears.
            Dim sError As String = ""
            ' Checks run in order and the first failure exits, so later fields are validated only
            ' after the earlier ones pass.
            If (Not _App.User.CheckPWD(txtOld.Value)) Then
                MessageBox.Show("Bitte geben Sie das alte Kennwort ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtOld.Focus()
                Exit Sub
            End If
            If (txtNew1.Value = "") Then
                MessageBox.Show("Bitte geben Sie das neue Kennwort ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNew1.Focus()
                Exit Sub
            End If
            If (txtNew1.Value <> txtNew2.Value) Then
                MessageBox.Show("Bitte geben Sie das neue Kennwort zur Sicherheit erneut ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNew2.Focus()
                Exit Sub
            End If
            ' Store runs only when SetNewPassword returns True; a False from either call falls
            ' through to the failure message.
            If (_App.User.SetNewPassword(txtNew1.Value, True)) Then
                If (_App.User.Store(sError)) Then
                    ' The dialog result is set and the form closed before the confirmation box
                    ' appears.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                    MessageBox.Show("Das Kennwort wurde erfolgreich geändert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
            End If
            ' For example, a Store error text "X" is shown two line breaks below the generic
            ' failure sentence.
            If (sError <> "") Then sError = vbCrLf & vbCrLf & sError
            MessageBox.Show("Das Kennwort konnte nicht geändert werden." & sError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch exc As Exception
            _App.AddErrorLog(exc.Message, cErrorSource, cErrorModul, "FormFooter_OKButtonClick", 0, 0, "", False)
        End Try
    End Sub

    Private Sub frmEditLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Focus is set here because a control can take focus only once the form is visible.
            txtOld.Focus()
        Catch exc As Exception
            _App.AddErrorLog(exc.Message, cErrorSource, cErrorModul, "frmEditLogin_Shown", 0, 0, "", False)
        End Try
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        Try
            _App.System.ShowHelp(clsEnums.eHelpContext.Benutzerverwaltung, "")
        Catch exc As Exception
            _App.AddErrorLog(exc.Message, cErrorSource, cErrorModul, "FormFooter_HelpButtonClick", 0, 0, "", False)
        End Try
    End Sub

    Private Sub frmEditLogin_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Try
            _App.System.ShowHelp(clsEnums.eHelpContext.Benutzerverwaltung, "")
        Catch exc As Exception
            _App.AddErrorLog(exc.Message, cErrorSource, cErrorModul, "frmEditLogin_HelpButtonClicked", 0, 0, "", False)
        End Try
        ' Cancelling stops the title-bar help button's default help-cursor mode, so the click only
        ' opens the help topic.
        e.Cancel = True
    End Sub
End Class
