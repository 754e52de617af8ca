' Wizard dialog that collects login credentials for the web portal and export options. The caller
' then reads them through the read-only properties once the dialog closes with OK. On load it
' restores the saved username, password and the two yes/no choices from the registry settings.
' When the user leaves the login page, the credentials are checked against the portal before the
' wizard moves on. Just before finishing, the settings are written back, so the next load shows
' what was chosen this time.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class frmAssiExportBatlas
    ''' <summary>
    ''' Settings key under the application title; the load and save calls share it, so renaming it
    ''' loses previously stored values.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportBatlas"

    Private _App As clsApplication

    ' Properties
    Public ReadOnly Property NoRingingData As Boolean
        Get
            ' Only the item value "1" ("Ja") gives True; "0" or an unset combo gives False.
            Return cboNoRingingData.Value = "1"
        End Get
    End Property

    Public ReadOnly Property Username As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Value
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set
            _App = Value
        End Set
    End Property

    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            ' Index 1 selects the database. Any other index, including 0 or -1 with nothing
            ' selected, falls back to the active filter.
            If rgDatenquelle.SelectedIndex = 1 Then
                Return clsEnums.eDataSourceMode.DataBase
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        InitializeComponent()

        _App = Application
    End Sub

    Private Sub frmAssiExportBatlas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without an application nothing is restored: the text boxes keep their defaults and both
        ' combos stay without items.
        If _App Is Nothing Then Exit Sub

        txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Username", "")
        ' Read through the protected getter so it pairs with the protected save in BeforeFinish.
        txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)

        cboStoreLoginData.AddItem("0", "Nein", "", Nothing)
        cboStoreLoginData.AddItem("1", "Ja", "", Nothing)
        ' The stored string goes through CBool. For example, a saved "1" becomes True and selects
        ' "1", and the default "0" selects "0".
        cboStoreLoginData.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")), "1", "0")

        cboNoRingingData.AddItem("0", "Nein", "", Nothing)
        cboNoRingingData.AddItem("1", "Ja", "", Nothing)
        cboNoRingingData.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "NoRingingData", "0")), "1", "0")

        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.fvg_export_grehrke))
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        With _App.NetObjects.Registry
            ' When storing is off, blanks overwrite any earlier saved credentials, so they are not
            ' restored on the next load.
            If cboStoreLoginData.Value = "1" Then
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Username", txtBenutzername.Value)
                .Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
            Else
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Username", "")
                .Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
            End If
        End With

        ' Both flags are saved whatever the store choice is, so the combos keep their last state.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", cboStoreLoginData.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "NoRingingData", cboNoRingingData.Value)
    End Sub

    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        Dim Name As String
        Dim Login As clsREST_Batlas

        ' Only the login page is validated; leaving any other page passes unchecked.
        Name = WizardControl.SelectedPage.Name

        Select Case Name
            Case Page_Login.Name
                ' A whitespace-only entry counts as empty, but the untrimmed value is what gets
                ' checked and returned by Username.
                If txtBenutzername.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Benutzername angegeben", "Bitte geben Sie Ihren Benutzernamen für das Portal batlas.info an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)

                    e.Cancel = True
                    Exit Sub
                ElseIf txtPassword.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal batlas.info an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)

                    e.Cancel = True
                    Exit Sub
                Else
                    Try
                        Login = New clsREST_Batlas(_App)

                        ' Setting Cancel keeps the wizard on the login page until the portal
                        ' accepts the credentials.
                        If Not Login.CheckLoginData(txtBenutzername.Value, txtPassword.Value) Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Zugangsdaten ungültig", "Bitte geben Sie gültige Zugangsdaten für das Portal batlas.info an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)

                            e.Cancel = True
                            Exit Sub
                        End If
                    Catch ex As Exception
                        ' A failure of the check itself is not treated as invalid input. It
                        ' propagates, wrapped with the original exception as inner exception,
                        ' instead of cancelling the page change.
                        Throw New Exception("Die Zugangsdaten für das Portal batlas.info konnten nicht geprüft werden.", ex)
                    End Try
                End If
        End Select
    End Sub

End Class
End Namespace
