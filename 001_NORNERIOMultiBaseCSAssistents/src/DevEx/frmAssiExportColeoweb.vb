' A wizard dialog collects login data for a web portal export and the data source choice. Load
' prefills the fields from stored form settings under one shared key. BeforeFinish checks the
' entries against the portal, then stores or blanks the login data. Only after this do Finish and
' DialogResult.OK follow. The caller then reads Benutzername, PasswordMD5 and DataSourceModus. A
' non-null application object is needed, since BeforeFinish uses it unchecked.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx

    Public Class frmAssiExportColeoweb

#Region "Declarations"

        ''' <summary>
        ''' Section key shared by every settings read in Load and every write in BeforeFinish;
        ''' changing it orphans previously stored values.
        ''' </summary>
        Private Const cRegistryName As String = "Assistents.frmAssiExportColeoweb"

        Private _App As BaseClasses.clsApplication = Nothing

#End Region

#Region "Properties"

        Public ReadOnly Property Benutzername As String
            Get
                Return txtBenutzername.Value
            End Get
        End Property

        Public ReadOnly Property PasswordMD5 As String
            Get
                ' The hash is computed anew on each read from the current text, so it always
                ' matches what the password field holds.
                Return clsGlobalFunctions.MD5StringHash(txtPassword.Value, False)
            End Get
        End Property

        Public ReadOnly Property DataSourceModus As BaseClasses.clsEnums.eDataSourceMode
            Get
                ' Index 1 maps to DataBase; any other index, including 0 or no selection, falls
                ' back to ActiveFilter.
                If rgDatenquelle.SelectedIndex = 1 Then Return BaseClasses.clsEnums.eDataSourceMode.DataBase Else Return BaseClasses.clsEnums.eDataSourceMode.ActiveFilter
            End Get
        End Property

#End Region

#Region "Constructor"

        Public Sub New(Application As BaseClasses.clsApplication)
            MyBase.New
            InitializeComponent()
            _App = Application
        End Sub

#End Region

#Region "Events"

        Private Sub frmAssiExportColeoweb_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' Without an application object nothing is prefilled and the store-login combo gets no
            ' items.
            If _App Is Nothing Then Exit Sub

            txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Benutzername", "")
            txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)

            cboStoreLoginData.AddItem("0", "Nein", "", Nothing)
            cboStoreLoginData.AddItem("1", "Ja", "", Nothing)

            ' The setting holds the combo value "0" or "1"; CBool("1") is True, giving "1" (Ja),
            ' and the default "0" gives "0" (Nein).
            cboStoreLoginData.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")) = True, "1", "0")
        End Sub

        Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

        Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
            DialogResult = DialogResult.OK
            Close()
        End Sub

        ''' <summary>
        ''' Checks run in order and the first failure cancels, which keeps the wizard open so
        ''' Finish, and with it DialogResult.OK, never happens.
        ''' </summary>
        Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
            If txtBenutzername.Value.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Benutzername angegeben", "Bitte geben Sie Ihren Benutzernamen für das Portal coleokat.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            ' Trim is used only for the emptiness test; the untrimmed text is what gets hashed and
            ' stored.
            If txtPassword.Value.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal coleokat.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            Dim clsREST_Coleoweb As New BaseClasses.clsREST_Coleoweb(_App)
            If clsREST_Coleoweb.CheckLoginData(Benutzername, PasswordMD5) = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Zugangsdaten ungültig", "Bitte geben Sie gültige Zugangsdaten für das Portal coleokat.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If

            ' Settings are written only after the portal accepted the login, so stored credentials
            ' have passed one check.
            If cboStoreLoginData.Value = "1" Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Benutzername", txtBenutzername.Value)
                _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
            Else
                ' Choosing Nein overwrites earlier stored credentials with empty strings, so the
                ' next Load shows empty fields.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Benutzername", "")
                _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
            End If

            ' The choice itself is saved whether or not credentials are kept, so Load restores the
            ' combo.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", cboStoreLoginData.Value)
        End Sub

#End Region

    End Class
End Namespace
