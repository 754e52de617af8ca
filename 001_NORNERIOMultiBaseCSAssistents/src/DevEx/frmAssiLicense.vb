' Activates the application through a wizard dialog that checks user account credentials before it
' lets the user move past the credentials page. The constructor sets the header images and page
' texts, fills in the last saved user name from the registry and then calls RefreshDesign, which
' fixes the navigation buttons each page allows. When Next is pressed on the credentials page,
' BeforeNext checks the input, stores the trimmed user name and queries the license account. It
' cancels the step on any exception or failure status, so the finish page is reached only after a
' check that passes. Finish and Cancel close the form with matching dialog results, and both the
' proxy header button and Alt+P open the same proxy routine.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard

Namespace DevEx
    Public Class frmAssiLicense
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase
        ''' <summary>
        ''' Set once in the constructor; every access to the registry, license account, proxy and
        ''' help goes through it, and RefreshDesign does nothing while it is still Nothing.
        ''' </summary>
        Private _App As clsApplication = Nothing

        ''' <summary>
        ''' Registry section under which the constructor reads the user name and BeforeNext writes
        ''' it; renaming it makes the previously remembered name unreachable.
        ''' </summary>
        Const cRegistryName As String = "Assistents.frmAssiLicense"
        ''' <summary>
        ''' Tag value that marks the proxy header button; ProxyKnopf and the custom button click
        ''' handler both compare against this string.
        ''' </summary>
        Const cProxyKnopf As String = "Proxy"

#Region " Windows Form Designer generated code "

        Public Sub New(ByVal Application As clsApplication)
            MyBase.New()

            InitializeComponent()

            _App = Application

            WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.MultiBaseCS))
            ' ProxyKnopf returns Nothing when no header button carries the tag, so the image is
            ' only assigned when a matching button exists.
            If ProxyKnopf IsNot Nothing Then ProxyKnopf.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.proxy_settings)

            Page_UserAccount_Fertigstellen.DescriptionText = "Sie können " & _App.Version.AppTitle & " nun voll umfänglich nutzen."

            ' The default of "" leaves the field empty until a user name has been saved once.
            txtUserName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Username", "")

            ' For any other app type the title set in the designer stays unchanged.
            Select Case _App.Version.AppType
                Case clsEnums.eAppType.Home : Me.Text = "Aktivierung MultiBaseCS Home"
                Case clsEnums.eAppType.Professional : Me.Text = "Aktivierung MultiBaseCS Professional"
            End Select

            ' Must run after _App is assigned, because RefreshDesign exits early while _App is
            ' Nothing and the finish text needs the app title.
            RefreshDesign()
        End Sub

#End Region

#Region " Eigenschaften "

        Private ReadOnly Property UserName As String
            Get
                UserName = txtUserName.Value
            End Get
        End Property
        Private ReadOnly Property Password As String
            Get
                Password = txtPassword.Value
            End Get
        End Property
        Private ReadOnly Property ProxyKnopf As GroupBoxButton
            Get
                ' The header buttons are searched on every read, and the first GroupBoxButton
                ' whose Tag equals cProxyKnopf is returned; a Tag that is not a String gives
                ' Nothing from TryCast and never matches.
                For Each btn As IBaseButton In grp_UserAccount_Benutzerdaten.CustomHeaderButtons
                    Dim Knopf As GroupBoxButton = TryCast(btn, GroupBoxButton)
                    If Knopf IsNot Nothing AndAlso TryCast(Knopf.Tag, String) = cProxyKnopf Then Return Knopf
                Next
                Return Nothing
            End Get
        End Property

#End Region


#Region " Subs/Functions "

        Private Sub RefreshDesign()
            If _App Is Nothing Then Exit Sub

            Page_UserAccount_Benutzerdaten.AllowBack = True
            ' Finish is disabled on the credentials page, so the only way forward is Next, which
            ' forces the BeforeNext account check to run before the finish page can appear.
            Page_UserAccount_Benutzerdaten.AllowFinish = False
            Page_UserAccount_Benutzerdaten.AllowNext = True

            ' Back is blocked on the finish page, so the user cannot return to the credentials
            ' page after a successful check.
            Page_UserAccount_Fertigstellen.AllowBack = False
            Page_UserAccount_Fertigstellen.AllowFinish = True
            Page_UserAccount_Fertigstellen.AllowNext = False
            lblFinishUserAccount.Text = "Vielen Dank, dass Sie sich für dieses Produkt entschieden haben." & vbCrLf & vbCrLf & _
                                         _App.Version.AppTitle & " wurde erfolgreich aktiviert." & vbCrLf & vbCrLf & _
                                         "Wir wünschen Ihnen viel Freude mit " & _App.Version.AppTitle & "!"
        End Sub

        ''' <summary>
        ''' The current proxy is handed to the dialog, and it is applied and stored only when the
        ''' dialog returns OK; any other result leaves the stored proxy untouched.
        ''' </summary>
        Private Sub ZeigeProxyEinstellungen()
            Using frmProxy As New frmProxy
                frmProxy.Proxy = _App.Proxy.Proxy
                If frmProxy.ShowDialog(Me) = DialogResult.OK Then
                    _App.Proxy.SetProxy(frmProxy.Proxy)
                    _App.Proxy.Store()
                End If
            End Using
        End Sub
        Protected Overrides Sub ApplyLayoutZeilen()
            MyBase.ApplyLayoutZeilen()

            ' Row height is derived from the current font and applied to the account link item, so
            ' the link row scales with the form font.
            Dim ItemHeight As Integer = clsLayoutZeilen.Zeilenhoehe(Me.Font)
            clsLayoutZeilen.SetItemHeight(itemAccountLink, ItemHeight)
        End Sub
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            ' Alt+P is intercepted before the focused control sees it, and returning True marks
            ' the key as consumed.
            If keyData = (Keys.Alt Or Keys.P) Then
                ZeigeProxyEinstellungen()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

#End Region

#Region " Events "

        Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext
            Dim LicenseData As clsUserLicense.udtLicenseData
            ' Only the credentials page has checks; Next from any other page falls straight
            ' through to the cursor reset at the end.
            Select Case WizardControl.SelectedPage.Name
                Case Page_UserAccount_Benutzerdaten.Name
                    ' Whitespace-only input counts as empty. The user name is checked first, so if
                    ' both fields are empty only the user-name warning appears and focus moves to
                    ' that field.
                    If UserName.Trim = "" Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Benutzername angegeben", "Bitte geben Sie Ihren Benutzernamen für das MultiBaseCS Benutzerkonto an.", "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        txtUserName.Focus()
                        Exit Sub
                    End If
                    If Password.Trim = "" Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das MultiBaseCS Benutzerkonto an.", "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        txtPassword.Focus()
                        Exit Sub
                    End If
                    ' The name is saved before the account is queried, so it is remembered even
                    ' when the login is later rejected or the connection fails.
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Username", UserName.Trim)

                    Me.Cursor = Cursors.WaitCursor
                    Me.UseWaitCursor = True
                    ' Repaints now so the wait cursor is visible while HasLicense blocks the UI
                    ' thread.
                    Me.Update()
                    Try
                        _App.License_Account.IsQueryLogin = False
                        LicenseData = _App.License_Account.HasLicense(UserName, Password)
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        Me.UseWaitCursor = False
                        clsTaskDialog.ZeigeMeldung(Nothing, "Verbindung fehlgeschlagen", "Die Verbindung zum MultiBaseCS Benutzerkonto ist fehlgeschlagen." & vbCrLf & vbCrLf & ex.Message, "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    Finally
                        Me.Cursor = Cursors.Default
                        Me.UseWaitCursor = False
                    End Try
                    Me.Update()

                    ' Any status not matched below leaves e.Cancel False, so the wizard advances
                    ' to the finish page.
                    Select Case LicenseData.Status
                        Case clsUserLicense.eLicenseStatus.DataNotValid
                            ' A non-empty message supplied with the license data takes precedence
                            ' over the built-in text; the same rule applies to the error and
                            ' expiry cases.
                            If LicenseData.ErrMsg.Trim <> "" Then
                                clsTaskDialog.ZeigeMeldung(Nothing, "Benutzerdaten ungültig", LicenseData.ErrMsg.Trim, "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                            Else
                                clsTaskDialog.ZeigeMeldung(Nothing, "Benutzerdaten ungültig", "Die Benutzerdaten sind nicht gültig.", "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                            End If
                            e.Cancel = True
                            Exit Sub

                        ' Both error statuses share one title and the same fallback text.
                        Case clsUserLicense.eLicenseStatus.HasError, clsUserLicense.eLicenseStatus.HasErrorNoLicense
                            If LicenseData.ErrMsg.Trim <> "" Then
                                clsTaskDialog.ZeigeMeldung(Nothing, "Verarbeitung fehlgeschlagen", LicenseData.ErrMsg.Trim, "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                            Else
                                clsTaskDialog.ZeigeMeldung(Nothing, "Verarbeitung fehlgeschlagen", "Bei der Verarbeitung ist ein Fehler aufgetreten.", "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                            End If
                            e.Cancel = True
                            Exit Sub

                        Case clsUserLicense.eLicenseStatus.Expired
                            If LicenseData.ErrMsg.Trim <> "" Then
                                clsTaskDialog.ZeigeMeldung(Nothing, "Lizenz abgelaufen", LicenseData.ErrMsg.Trim, "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                            Else
                                clsTaskDialog.ZeigeMeldung(Nothing, "Lizenz abgelaufen", "Die Lizenz ist abgelaufen.", "Produktaktivierung", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                            End If
                            e.Cancel = True
                            Exit Sub
                    End Select
            End Select

            ' Reached when the check passes and when Next is pressed on any other page; it
            ' restores the normal cursor in both cases.
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Me.Update()
        End Sub

        Private Sub WizardControl_FinishClick(sender As Object, e As EventArgs) Handles WizardControl.Finish
            ' An OK result tells the caller that the wizard was finished rather than cancelled.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub WizardControl_CancelClick(sender As Object, e As EventArgs) Handles WizardControl.Cancel
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
            ' Opens the help topic for product activation through the application's system object.
            _App.System.ShowHelp(clsEnums.eHelpContext.Installation_Produktaktivierung, "")
        End Sub

        Private Sub lblAccountLink_Click(sender As Object, e As EventArgs) Handles lblAccountLink.Click
            ' The fixed account address is passed to clsProzess.Oeffnen.
            Dim URL As String = "https://konto.example/"
            clsProzess.Oeffnen(URL)
        End Sub

        Private Sub grp_UserAccount_Benutzerdaten_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grp_UserAccount_Benutzerdaten.CustomButtonClick
            ' Other header buttons are ignored; only the button tagged with cProxyKnopf opens the
            ' proxy dialog, the same routine that Alt+P reaches.
            Dim Knopf As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
            If Knopf Is Nothing Then Exit Sub
            If TryCast(Knopf.Tag, String) <> cProxyKnopf Then Exit Sub
            ZeigeProxyEinstellungen()
        End Sub

#End Region


    End Class
End Namespace
