' A wizard dialog that asks for the export data source and the portal login, then checks that
' login before it lets the wizard finish. The constructor stores the application context. Load
' labels the pages and restores any saved login. BeforeFinish validates the input and saves or
' clears the stored login. Finish and Cancel set DialogResult, and after OK the caller reads
' Benutzername, PasswordMD5 and DataSourceModus.
Option Explicit On

Imports System.ComponentModel
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses

Imports System.Drawing.Font
Imports System.Security.Cryptography
Imports System.Text
Imports NORNERIO.Standard.Components

Public Class frmAssiExportColeoweb

    ' Lokale Deklaration

    Private Const cRegistryName As String = "Assistents.frmAssiExportColeoweb"

    ''' <summary>
    ''' Set once by the constructor; Load skips restoring saved settings when it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing

#Region "Eigenschaften"

    Public ReadOnly Property Benutzername As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property

    ''' <summary>
    ''' Computed from the current password text on every read, so it matches the value that
    ''' BeforeFinish passed to the login check.
    ''' </summary>
    Public ReadOnly Property PasswordMD5 As String
        Get
            Return clsGlobalFunctions.MD5StringHash(txtPassword.Value, False)
        End Get
    End Property

    ''' <summary>
    ''' Any state other than the database option being checked yields ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            If optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.DATABASE
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

#End Region

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _App = Application
    End Sub

    ''' <summary>
    ''' Cancel tells the caller to ignore the properties.
    ''' </summary>
    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        'Formular schließen
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reached only when BeforeFinish did not cancel, so OK means the login was accepted.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

        DialogResult = System.Windows.Forms.DialogResult.OK
        'Formular schließen
        Me.Close()

    End Sub

    Private Sub frmAssiExportColeoweb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Export-Assistent coleoweb.de"

        'Text Buttons
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
        End With

        txtBenutzername.Label = "Benutzername"
        txtPassword.Label = "Kennwort"

        'Datenauswahl
        With Page_Datenquelle
            .Description = "Wählen Sie den Exportmodus."
            .Title = "Export zum Portal coleokat.de"
        End With

        'Seite 2 (Login)
        With Page_Login
            .Description = "Bitte geben Sie hier Ihre Zugangsdaten zum Portal coleokat.de ein."
            .Title = "Export zum Portal coleokat.de"
        End With

        If Not _App Is Nothing Then
            ' The stored password is decrypted before display, and the "0" default leaves the
            ' checkbox unchecked on first run because CBool("0") is False and CBool("1") is True.
            txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Benutzername", "")
            txtPassword.Value = UnprotectSetting(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", ""))
            chkStoreLoginData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))

        End If

    End Sub

    ''' <summary>
    ''' Checks run in order: blank user name, blank password (whitespace counts as blank), then the
    ''' remote check. Each failure sets e.Cancel, which keeps the wizard open on the current page.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

        'Prüfung auf gültige Login-Daten
        If txtBenutzername.Value.Trim = "" Then
            MsgBox("Bitte geben Sie Ihren Benutzernamen für das Portal coleokat.de an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            e.Cancel = True
            Exit Sub
        End If

        If txtPassword.Value.Trim = "" Then
            MsgBox("Bitte geben Sie Ihr Kennwort für das Portal coleokat.de an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            e.Cancel = True
            Exit Sub
        End If

        Dim lColeoweb = New clsREST_Coleoweb(_App)
        ' The remote check receives the hashed password, never the plain text.
        If lColeoweb.CheckLoginData(Benutzername, PasswordMD5) = False Then

            MsgBox("Bitte geben Sie gültige Zugangsdaten für das Portal coleokat.de an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            e.Cancel = True
            Exit Sub

        Else

            ' Login data is written only after a successful check. When the box is unchecked, any
            ' earlier saved pair is blanked so that the next Load restores nothing.
            If chkStoreLoginData.Checked Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Benutzername", txtBenutzername.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", ProtectSetting(txtPassword.Value))
            Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Benutzername", "")
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", "")
            End If
            ' The flag is stored as "1" or "0" so that Load can read it back with CBool.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", CStr(IIf(chkStoreLoginData.Checked, "1", "0")))

        End If

    End Sub

    ''' <summary>
    ''' Encrypts with Windows DPAPI bound to the current user and stores the result as Base64 so it
    ''' fits a string setting. Empty input stays empty, so a cleared setting is not encrypted.
    ''' </summary>
    Private Shared Function ProtectSetting(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return ""
        Dim lBytes As Byte() = ProtectedData.Protect(Encoding.UTF8.GetBytes(Value), Nothing, DataProtectionScope.CurrentUser)
        Return Convert.ToBase64String(lBytes)
    End Function

    ''' <summary>
    ''' Reverses ProtectSetting. If the text is not valid Base64 or this user cannot decrypt it, the
    ''' stored text is returned unchanged, so a value saved without protection comes back as is.
    ''' </summary>
    Private Shared Function UnprotectSetting(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return ""
        Try
            Return Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(Value), Nothing, DataProtectionScope.CurrentUser))
        Catch ex As FormatException
            Return Value
        Catch ex As CryptographicException
            Return Value
        End Try
    End Function

    ''' <summary>
    ''' Runs after the form is shown so the panel width is final. It reserves 97 logical units
    ''' beside the picture, or 30 without one, converted for DPI. For example, at 100% scaling a
    ''' 500-pixel panel gives 403 or 470.
    ''' </summary>
    Private Sub frmAssiExportColeoweb_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If

    End Sub

End Class
