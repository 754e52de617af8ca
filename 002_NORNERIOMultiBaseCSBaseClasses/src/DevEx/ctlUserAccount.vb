' Options page for the MultiBaseCS account: it shows the stored user name and whether the stored
' login still works, and lets the user sign in as someone else or log out. LoadData fills the user
' name, checks the stored refresh token through CheckLoginData and then enables or disables the
' logout button. The change-user handler repeats a login dialog until a login succeeds or the
' dialog is cancelled, then stores the new tokens in App. The logout handler asks for confirmation
' with a text that depends on whether license data is removed too, and calls AuthServer_Abmelden.
' Every path reports its result through ZeigeZustand, which sets the status text and icon.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlUserAccount
    Inherits ctlOptionsseite


    Public Overrides ReadOnly Property Titel As String
        Get
            Titel = "MultiBaseCS Benutzerkonto"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Symbol = eIcons32.User
        End Get
    End Property

    Protected Overrides ReadOnly Property LaedtBeimZuweisen As Boolean
        Get
            LaedtBeimZuweisen = False
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(Application As clsApplication)
        InitializeComponent()

        Me.Application = Application

    End Sub

    Public Overrides Sub LoadData()
        ' Without App nothing is loaded; CheckLoginData reads App with no check of its own, so
        ' this guard also protects it.
        If App Is Nothing Then Exit Sub

        Me.txtUsername.Value = App.AuthServer_UserName

        CheckLoginData()
        AktualisiereSchaltflaechen()
    End Sub

    Private Sub AktualisiereSchaltflaechen()
        ' Logout is only possible while a non-blank user name is stored; a name of "  " trims to
        ' "" and disables the button.
        Me.txtLogout.Enabled = App IsNot Nothing AndAlso App.AuthServer_UserName.Trim <> ""
    End Sub

    ''' <summary> prüft, ob die vorhandene Anmeldedaten (nach wie vor) gültig sind
    ''' </summary>
    Private Sub CheckLoginData()

        ' A blank name is checked first so RefreshLogin is never called without an account; only
        ' status code 200 counts as valid, and any other code, e.g. 401, shows the invalid state.
        If App.AuthServer_UserName.Trim() = "" Then
            ZeigeZustand(False, "Es ist kein MultiBaseCS Benutzerkonto hinterlegt.")
        ElseIf App.AuthService.RefreshLogin(App.AuthServer_RefreshToken).StatusCode = 200 Then
            ZeigeZustand(True, "Die vorhandenen Zugangsdaten sind gültig.")
        Else
            ZeigeZustand(False, "Die vorhandenen Zugangsdaten sind nicht gültig.")
        End If

    End Sub

    Protected Overrides Function Synonyme() As Dictionary(Of String, String)

        ' The base dictionary is extended with search keywords keyed by control name; Add throws
        ' if the base already holds one of these names.
        Dim res As Dictionary(Of String, String) = MyBase.Synonyme
        res.Add(Me.txtUsername.Name, "Konto Account Anmeldung Login Zugangsdaten Cloud Lizenz")
        res.Add(Me.txtChangeUser.Name, "Kennwort Passwort wechseln anmelden Konto Account")
        res.Add(Me.txtLogout.Name, "abmelden Abmeldung Logout trennen Konto Account Lizenz entfernen")
        Return res
    End Function

    Private Sub txtChangeUser_Click(sender As Object, e As EventArgs) Handles txtChangeUser.Click
        If App Is Nothing Then Exit Sub

        Dim loginData As clsAuthService.udtAuthData
        ' Using disposes the dialog once the retry loop ends, whichever way it ends.
        Using dlgLogin As New NORNERIO.Standard.Components.Forms.DevEx.frmLogin

            With dlgLogin
                ' The dialog opens with the stored user name and an empty password.
                .Username = App.AuthServer_UserName
                .Kennwort = ""
            End With

            ' Each OK runs a new login attempt; cancelling or any other result ends the loop and
            ' leaves the stored account data unchanged.
            Do While dlgLogin.ShowDialog(Me) = DialogResult.OK
                loginData = App.AuthService.Login(dlgLogin.Username, dlgLogin.Kennwort)
                If loginData.StatusCode = 200 Then
                    ' neue Anmeldedaten sind gültig
                    App.AuthServer_UserName = dlgLogin.Username
                    ' User name and all three token values come from the same successful login and
                    ' are written together.
                    App.AuthServer_RefreshToken = loginData.RefreshToken
                    App.AuthServer_AccessToken = loginData.AccessToken
                    App.AuthServer_AccessTokenExpires = loginData.AccessTokenExpires
                    ZeigeZustand(True, "Die vorhandenen Zugangsdaten sind gültig.")

                    ' Only the Home and Professional app types copy the new login into
                    ' License_Account; the result of HasLicense is not used here.
                    Select Case App.Version.AppType
                        Case clsEnums.eAppType.Home, clsEnums.eAppType.Professional
                            App.License_Account.Username = App.AuthServer_UserName
                            App.License_Account.RefreshToken = App.AuthServer_RefreshToken
                            App.License_Account.AccessToken = App.AuthServer_AccessToken

                            App.License_Account.HasLicense("", "")
                    End Select
                    Exit Do
                Else
                    ' Zugangsdaten die eingeben wurden, sind nicht gültig, bzw. die Prüfung hat nicht geklappt
                    Dim msgBisherigeAnmeldung As String = If(App.AuthServer_RefreshToken.Trim <> "", vbCrLf & vbCrLf & "Die bisherige Anmeldung bleibt bestehen.", "")
                    ' NZ turns a missing ErrorMsg into "", so empty or missing text means the
                    ' credentials were rejected, while any text means the check itself failed, and
                    ' that text is shown.
                    If CStr(clsGlobalFunctions.NZ(loginData.ErrorMsg, "")).Trim = "" Then
                        clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Zugangsdaten ungültig",
                                                   "Die eingegebenen Zugangsdaten sind nicht gültig." & msgBisherigeAnmeldung,
                                                   dlgLogin.Text,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Else
                        clsTaskDialog.ZeigeMeldung(Nothing,
                                                   "Zugangsdaten konnten nicht geprüft werden",
                                                   "Die Prüfung der Zugangsdaten war nicht erfolgreich." & vbCrLf & vbCrLf & loginData.ErrorMsg & msgBisherigeAnmeldung,
                                                   dlgLogin.Text,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    End If
                    ' The password is cleared before the dialog is shown again for the next
                    ' attempt.
                    dlgLogin.Kennwort = ""
                End If
            Loop
        End Using

        ' The displayed name is refreshed from App after the loop, so after a cancel it shows the
        ' unchanged stored name.
        Me.txtUsername.Value = App.AuthServer_UserName

        AktualisiereSchaltflaechen()
    End Sub

    Private Sub txtLogout_Click(sender As Object, e As EventArgs) Handles txtLogout.Click
        If App Is Nothing Then Exit Sub

        Dim mitLizenzdaten As Boolean
        ' Home and Professional always remove license data on logout; for other types this happens
        ' only in Account session mode.
        Select Case App.Version.AppType
            Case clsEnums.eAppType.Home, clsEnums.eAppType.Professional
                mitLizenzdaten = True
            Case Else
                mitLizenzdaten = (App.System.SessionMode = clsApplication_System.eSessionMode.Account)
        End Select

        If Not FrageAbmelden(mitLizenzdaten) Then Exit Sub

        ' The result is checked only after the page already shows the logged-out state.
        Dim erfolg As Boolean = App.AuthServer_Abmelden(mitLizenzdaten)

        ' The page is reset to the logged-out state whether or not removing the license data
        ' succeeded.
        Me.txtUsername.Value = ""
        ZeigeZustand(False, "Sie sind vom MultiBaseCS Benutzerkonto abgemeldet.")
        AktualisiereSchaltflaechen()

        If Not erfolg Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Lizenzdaten nicht vollständig entfernt",
                                       "Sie sind abgemeldet, die Lizenzdaten dieses Rechners ließen sich aber nicht vollständig entfernen." & vbCrLf & vbCrLf &
                                       "Beim nächsten Start kann sich MultiBaseCS damit wieder selbst anmelden.",
                                       App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>fragt vor dem Abmelden nach, ob sich der Benutzer wirklich abmelden will</summary>
    ''' <param name="MitLizenzdaten">gibt an, ob die Abmeldung auch die hinterlegten Lizenzdaten löscht</param>
    ''' <returns>True, wenn der Benutzer mit Ja antwortet</returns>
    Private Function FrageAbmelden(MitLizenzdaten As Boolean) As Boolean
        ' The question is built as paragraphs separated by blank lines, with a first part that
        ' depends on MitLizenzdaten and a common ending.
        Dim txtFrage As New StringBuilder

        If MitLizenzdaten Then
            txtFrage.Append("Mit dem Abmelden werden auch die Lizenzdaten dieses Rechners gelöscht. Das hat zwei Folgen:")
            txtFrage.Append(vbCrLf & vbCrLf)
            txtFrage.Append("1. MultiBaseCS lässt sich ohne erneute Eingabe der Zugangsdaten zum Benutzerkonto nicht mehr starten. Die Lizenz kommt ausschließlich über dieses Konto.")
            txtFrage.Append(vbCrLf & vbCrLf)
            txtFrage.Append("2. Die Kartendienste von MultiBaseCS liefern danach keine Karten mehr; sie weisen sich mit dem Benutzerkonto aus. Kartendienste mit eigenen Zugangsdaten sind nicht betroffen.")
        Else
            txtFrage.Append("Die Lizenz dieser Installation kommt aus der Lizenzdatenbank und bleibt erhalten. Abgemeldet wird nur das MultiBaseCS Benutzerkonto.")
            txtFrage.Append(vbCrLf & vbCrLf)
            txtFrage.Append("Die Kartendienste von MultiBaseCS liefern danach keine Karten mehr; sie weisen sich mit dem Benutzerkonto aus. Kartendienste mit eigenen Zugangsdaten sind nicht betroffen.")
        End If
        txtFrage.Append(vbCrLf & vbCrLf)
        txtFrage.Append("Mit der laufenden Sitzung können Sie normal weiterarbeiten; MultiBaseCS wird jetzt nicht beendet.")

        txtFrage.Append(vbCrLf & vbCrLf)
        txtFrage.Append("Möchten Sie sich wirklich abmelden?")

        ' True only when the Yes button is returned; No or closing the dialog gives False and the
        ' caller aborts the logout.
        FrageAbmelden = (App.ShowTaskDialog(App.System.MainWindow,
            App.Version.AppTitle,
            "Vom MultiBaseCS Benutzerkonto abmelden",
            Microsoft.Samples.TaskDialogIcon.Warning,
            txtFrage.ToString,
            Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
            "", 320,
            "",
             Microsoft.Samples.TaskDialogIcon.Information) = clsGlobalFunctions.AKTaskDialogCommonButtons.Yes)
    End Function


    Private Sub ZeigeZustand(Gueltig As Boolean, Text As String)
        ' The text is set before the App check so the status text still appears when no App is
        ' available; the icon needs App's resource files.
        Me.txtStatus.Value = Text

        If App Is Nothing Then Exit Sub

        Dim Symbol As eIcons16
        ' A check mark for a valid state, the error icon for every other case.
        If Gueltig Then
            Symbol = eIcons16.Haken
        Else
            Symbol = eIcons16.Fehler
        End If

        ' Symbol der Zusatzinfo zuweisen
        Me.picStatus.Image = App.NetObjects.RessourcenFiles.GetImage(Symbol)

        ' Tooltip and accessible description repeat the status text so it can be read from the
        ' icon too.
        Me.picStatus.ToolTip = Text
        Me.picStatus.AccessibleDescription = Text

    End Sub

End Class
End Namespace
