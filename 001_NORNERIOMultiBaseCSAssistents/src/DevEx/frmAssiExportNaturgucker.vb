' Wizard dialog that collects naturgucker.de login data and a data source choice for an export. On
' load it fills the e-mail, password and store-login fields from registry settings kept under
' cRegistryName. Before Finish completes, both entries must be non-empty and pass
' clsREST_Naturgucker.CheckLoginData. Only then are the settings written, with e-mail and password
' blanked unless storing was chosen. The entries and the chosen data source stay readable through
' read-only properties after the dialog closes, the password only as its hash.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Public Class frmAssiExportNaturgucker
    ''' <summary>
    ''' Registry section shared by the load and save calls, so both must use the same name for saved
    ''' values to be found again.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportNaturgucker"

    Private _App As clsApplication

    Public ReadOnly Property EMailAdresse As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property

    ''' <summary>
    ''' The hash is computed from the current text on every read, so it reflects the field at that
    ''' moment; this is also the value passed to CheckLoginData.
    ''' </summary>
    Public ReadOnly Property PasswordMD5 As String
        Get
            Return Standard.Components.clsGlobalFunctions.MD5StringHash(txtPassword.Value, False)
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Index 1 gives DataBase; any other index, including 0 or no selection, gives ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus() As eDataSourceMode
        Get
            If rgDatenquelle.SelectedIndex = 1 Then
                Return eDataSourceMode.DataBase
            Else
                Return eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application
    End Sub

    Private Sub frmAssiExportNaturgucker_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without an application there is no registry to read, so the fields are left as they are.
        If _App Is Nothing Then Return

        txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
        txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)

        cboStoreLoginData.AddItem("0", "Nein", "", Nothing)
        cboStoreLoginData.AddItem("1", "Ja", "", Nothing)
        ' The stored flag is "0" or "1"; CBool turns "1" into True and the default "0" into False,
        ' which then selects the matching combo item.
        cboStoreLoginData.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")), "1", "0")

        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.wordpress))
    End Sub

    Private Sub WizardControl_Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel

        Close()
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        DialogResult = System.Windows.Forms.DialogResult.OK

        Close()
    End Sub

    Private Sub WizardControl_BeforeFinish(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        Dim Naturgucker As clsREST_Naturgucker
        Dim ex As Exception
        Dim Reg As Standard.BaseClasses.clsRegistry

        ' Trim makes a blank-only entry count as missing, but the untrimmed value is what gets
        ' checked and stored.
        If txtBenutzername.Value.Trim = "" Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben", "Bitte geben Sie Ihre E-Mail-Adresse für das Portal naturgucker.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Return
        End If

        If txtPassword.Value.Trim = "" Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal naturgucker.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Return
        End If

        Try
            Naturgucker = New clsREST_Naturgucker(_App)
            If Not Naturgucker.CheckLoginData(txtBenutzername.Value, PasswordMD5) Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Zugangsdaten ungültig", "Bitte geben Sie gültige Zugangsdaten für das Portal naturgucker.de an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Return
            End If
        Catch ex
            ' A failed check, as opposed to rejected credentials, is reported and cancels the
            ' Finish step, so no login settings are written.
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Zugangsdaten nicht geprüft", "Die Zugangsdaten für das Portal naturgucker.de konnten nicht geprüft werden." & Environment.NewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Return
        End Try

        Reg = _App.NetObjects.Registry
        ' When storing is declined, both entries are overwritten with empty strings so earlier
        ' saved data does not reappear on the next load.
        If cboStoreLoginData.Value = "1" Then
            Reg.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
            Reg.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
        Else
            Reg.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            Reg.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
        End If
        Reg = Nothing

        ' The choice itself is saved either way, so the combo shows the same setting next time.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", cboStoreLoginData.Value)
    End Sub

End Class
End Namespace
