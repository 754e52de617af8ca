' A user control that shows the current auth-server user name and whether the stored credentials
' still work, and lets the user log in as someone else. The constructor stores the application
' object, which every method reads, so it must be set before LoadData or a click. LoadData fills
' in the name, then checks the stored refresh token. The change-user handler repeats a login
' dialog until a login succeeds or the dialog is cancelled. On success it writes the new tokens
' back to the application object.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx

Public Class ctlUserAccount

    Private _App As clsApplication = Nothing
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property


    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        _App = Application
    End Sub

    Public Sub LoadData()
        txtUsername.Value = Application.AuthServer_UserName

        CheckLoginData()

    End Sub

    Private Sub CheckLoginData()
        ' RefreshLogin serves only as a live check: only StatusCode 200 counts as valid, and the
        ' returned tokens are discarded, so the stored tokens stay unchanged.
        Dim objToken As NORNERIO.MultiBaseCS.BaseClasses.clsAuthService.udtAuthData = _
            Application.AuthService.RefreshLogin(Application.AuthServer_RefreshToken)
        If objToken.StatusCode = 200 Then
            txtStatus.Value = "Die vorhandenen Zugangsdaten sind gültig."
        Else
            txtStatus.Value = "Die vorhandenen Zugangsdaten sind nicht gültig."
        End If
    End Sub

    Private Sub txtChangeUser_Click(sender As System.Object, e As System.EventArgs) Handles txtChangeUser.Click
        Dim objLogin As New frmLogin
        With objLogin
            .Username = Application.AuthServer_UserName
            .Kennwort = ""
        End With
        Dim objToken As clsAuthService.udtAuthData
        While True
            ' The name is reset on each pass, and the stored name only changes on success, so
            ' after a failed try the dialog shows the stored name again.
            objLogin.Username = Application.AuthServer_UserName
            If objLogin.ShowDialog(Application.System.MainWindow) = DialogResult.OK Then
                ' Tokens are cleared before the attempt, so a failed login leaves the application
                ' with the old user name but no tokens.
                Application.AuthServer_AccessToken = ""
                Application.AuthServer_RefreshToken = ""
                objToken = Application.AuthService.Login(objLogin.Username, objLogin.Kennwort)
                If objToken.StatusCode = 200 Then
                    Application.AuthServer_UserName = objLogin.Username
                    Application.AuthServer_RefreshToken = objToken.RefreshToken
                    Application.AuthServer_AccessToken = objToken.AccessToken
                    Application.AuthServer_AccessTokenExpires = objToken.AccessTokenExpires
                    txtStatus.Value = "Die vorhandenen Zugangsdaten sind gültig."

                    ' Only the Home and Professional app types copy the new credentials to the
                    ' license account.
                    Select Case Application.Version.AppType
                        Case clsEnums.eAppType.Home, clsEnums.eAppType.Professional
                            Application.License_Account.Username = Application.AuthServer_UserName
                            Application.License_Account.RefreshToken = Application.AuthServer_RefreshToken
                            Application.License_Account.AccessToken = Application.AuthServer_AccessToken
                            Application.License_Account.HasLicense("", "")
                    End Select

                    Exit While
                ElseIf clsGlobalFunctions.NZ(objToken.ErrorMsg, "").Trim() = "" Then
                    MessageBox.Show("Die eingegebenen Zugangsdaten sind nicht gültig.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtStatus.Value = "Die eingegebenen Zugangsdaten sind nicht gültig."
                Else
                    MessageBox.Show("Die Prüfung der Zugangsdaten war nicht erfolgreich." & vbNewLine & vbNewLine & objToken.ErrorMsg, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtStatus.Value = "Die Prüfung der Zugangsdaten war nicht erfolgreich."
                End If
            Else
                Exit While
            End If

        End While
        objLogin.Dispose()
        ' The name is refreshed whether the dialog ended in success or cancel.
        txtUsername.Value = Application.AuthServer_UserName
    End Sub

End Class
