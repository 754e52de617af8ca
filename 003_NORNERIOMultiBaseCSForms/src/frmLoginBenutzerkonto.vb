' Shows a login dialog that collects a user name and password and closes with OK only when both
' fields are non-empty. The constructor prefills the name from a registry setting, and the OK
' handler writes the confirmed name back under the same application title and key, so those two
' calls must stay in step. Enter and Escape reuse the footer's OK and Cancel handlers.
Imports NORNERIO.Standard.BaseClasses

Public Class frmLoginBenutzerkonto

    Private Const cRegistryName = "Forms.frmLoginBenutzerkonto"
    Private Const cAppTitle = "MultiBaseCS"

    ''' <summary>
    ''' Beinhaltet den Benutzernamen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UserName() As String
        Get
            Return txtUserName.Value
        End Get
    End Property

    ''' <summary>
    ''' Beinhaltet das Kennwort
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Password() As String
        Get
            Return txtPassword.Value
        End Get
    End Property

    Public Sub New()
        InitializeComponent()

        ' The empty default means a first run shows a blank name, which the Shown handler then
        ' uses to choose where focus goes.
        Dim oRegistry = New clsRegistry

        'Letzten Benutzernamen auslesen
        txtUserName.Value = oRegistry.Get34uAppSetting(cAppTitle, "LicenseAccountUserName", "")
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel

        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks stop at the first empty field and focus it, leaving DialogResult unset so the dialog
    ''' stays open.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick


        'UserName prüfen
        If Me.UserName = "" Then
            MessageBox.Show("Bitte geben Sie den Benutzernamen für Ihr MultiBaseCS Benutzerkonto an.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtUserName.Focus()
            Exit Sub
        End If

        'Kennwort prüfen
        If Me.Password = "" Then
            MessageBox.Show("Bitte geben Sie das Kennwort für Ihr MultiBaseCS Benutzerkonto an.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPassword.Focus()
            Exit Sub
        End If

        ' Only reached after both checks pass, so a cancelled or incomplete login leaves the
        ' stored name unchanged.
        Dim oRegistry = New clsRegistry

        'Zuletzt angegebenen Benutzernamen in Registrierungsdatenbank hinterlegen
        oRegistry.Save34uAppSetting(cAppTitle, "LicenseAccountUserName", Me.UserName)

        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub frmLoginBenutzerkonto_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' With a remembered name, the cursor goes straight to the password field.
        If txtUserName.Value = "" Then
            txtUserName.Focus()
        Else
            txtPassword.Focus()
        End If

    End Sub

    Private Sub frmLoginBenutzerkonto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Enter runs the same validation as the OK button rather than closing directly.
            Case Keys.Enter
                'Formular sichern
                FormFooter_OKButtonClick()

            Case Keys.Escape
                'Formular abbrechen
                FormFooter_CancelButtonClick()

        End Select

    End Sub
End Class
