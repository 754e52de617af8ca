' Runs a two-page wizard for exporting to naturgucker.de. One page chooses whether the data comes
' from the whole database or the active filter, and the other collects the portal's e-mail login
' and password. On load, the form fills the login fields from per-user registry settings and
' decrypts the stored password. On finish, it validates the fields, checks the login online and
' only then writes the settings back. The entered e-mail, the hashed password and the chosen data
' source are exposed as read-only properties, and Finish closes with DialogResult OK while Cancel
' closes with Cancel.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class frmAssiExportNaturgucker
  Inherits KryptonForm

#Region "Membervariablen"
  ''' <summary>
  ''' Registry section under which the e-mail, password and checkbox settings are kept, combined
  ''' with the application title.
  ''' </summary>
  Private Const cRegistryName = "Assistents.frmAssiExportNaturgucker"
  Private _App As clsApplication
#End Region

#Region "Properties"
  Public ReadOnly Property EMailAdresse As String
    Get
      Return txtBenutzername.Value
    End Get
  End Property

  ''' <summary>
  ''' Hashed anew on every read from the field's current text, so it always matches what is typed;
  ''' the plain password is not exposed by any property.
  ''' </summary>
  Public ReadOnly Property PasswordMD5 As String
    Get
      Return clsGlobalFunctions.MD5StringHash(txtPassword.Value, False)
    End Get
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(Value As clsApplication)
      _App = Value
    End Set
  End Property

  ''' <summary>
  ''' Datenquellen-Modus
  ''' </summary>
  Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
    Get
      ' Any state other than optDataBase being checked yields ActiveFilter, including when neither
      ' option is checked.
      If optDataBase.Checked Then
        Return clsEnums.eDataSourceMode.DataBase
      Else
        Return clsEnums.eDataSourceMode.ActiveFilter
      End If
    End Get
  End Property
#End Region

#Region "Konstruktor"
  Public Sub New(Application As clsApplication)
    ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

    _App = Application

    With Page_Datenquelle
      .Description = "Legen Sie die Datenquelle für den Export fest."
      .Title = "Export zum Portal naturgucker.de"
    End With

    With Page_Login
      .Description = "Geben Sie hier Ihre Zugangsdaten zum Portal naturgucker.de an."
      .Title = "Export zum Portal naturgucker.de"
    End With
  End Sub
#End Region

#Region "Steuerung der Oberfläche"
  Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
    DialogResult = System.Windows.Forms.DialogResult.OK
    Close()
  End Sub

  Private Sub frmAssiExportNaturgucker_Load(sender As Object, e As EventArgs) Handles Me.Load
    Text = "Export-Assistent naturgucker.de"

    With WizardControl
      .CancelButton.Text = "&Abbrechen"
      .FinishButton.Text = "&Fertigstellen"
      .NextButton.Text = "&Weiter"
      .BackButton.Text = "&Zurück"
    End With

    txtBenutzername.Label = "E-Mail-Adresse"
    txtPassword.Label = "Kennwort"

    ' Without an application object the registry values and the image are skipped, and Shown then
    ' sizes the label for the no-image case.
    If _App Is Nothing Then Exit Sub

    ' Parameter abholen
    txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
    txtPassword.Value = UnprotectPassword(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", ""))
    ' BeforeFinish stores "1" or "0", so CBool turns "1" into True and the default "0" into False.
    chkStoreLoginData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))

    ' Bild einsetzen
    With PictureBox
      .Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.naturgucker)
      .BorderStyle = System.Windows.Forms.BorderStyle.None
      .SizeMode = PictureBoxSizeMode.CenterImage
      .Visible = True
    End With
  End Sub

  Private Sub WizardControl_BeforeFinish(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
    ' Trim makes a value of only spaces count as empty; setting e.Cancel keeps the wizard open
    ' instead of finishing.
    If txtBenutzername.Value.Trim = "" Then
      MessageBox.Show("Bitte geben Sie Ihre E-Mail-Adresse für das Portal naturgucker.de an.",
                      _App.Version.AppTitle,
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      e.Cancel = True
      Exit Sub
    End If

    If txtPassword.Value.Trim = "" Then
      MessageBox.Show("Bitte geben Sie Ihr Kennwort für das Portal naturgucker.de an.",
                      _App.Version.AppTitle,
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      e.Cancel = True
      Exit Sub
    End If

    ' Anmeldedaten prüfen
    Try
      ' Login data is checked online first. Registry values are only written after the check
      ' succeeds, and a check failure is reported and cancels the step.
      Dim restClient As New clsREST_Naturgucker(_App)
      If Not restClient.CheckLoginData(txtBenutzername.Value, PasswordMD5) Then
        MessageBox.Show("Bitte geben Sie gültige Zugangsdaten für das Portal naturgucker.de an.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        e.Cancel = True
        Exit Sub
      End If
    Catch ex As Exception
      MessageBox.Show("Die Zugangsdaten für das Portal naturgucker.de konnten nicht geprüft werden." & Environment.NewLine & ex.Message,
                      _App.Version.AppTitle,
                      MessageBoxButtons.OK, MessageBoxIcon.Error)
      e.Cancel = True
      Exit Sub
    End Try

    ' Parameter merken
    With _App.NetObjects.Registry
      ' Unchecking the box overwrites any earlier stored e-mail and password with empty strings,
      ' so the next Load starts with blank fields.
      If chkStoreLoginData.Checked Then
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", ProtectPassword(txtPassword.Value))
      Else
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", "")
      End If
    End With

    ' Written in both branches so the checkbox state is restored on the next Load independently of
    ' the credentials.
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", CStr(IIf(chkStoreLoginData.Checked, "1", "0")))
  End Sub

  Private Sub frmAssi_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    If PictureBox.Image Is Nothing Then
      ' Leaves a 30-unit margin without an image and 97 with one; at 100% scaling with a panel
      ' width of 500, the label becomes 470 or 403 by 35 device pixels.
      lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
    Else
      lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
    End If
  End Sub

  ''' <summary>
  ''' Encrypts the UTF-8 bytes with Windows data protection for the current user, without extra
  ''' entropy, and Base64-encodes the result so it can be stored as text; empty input gives empty
  ''' output.
  ''' </summary>
  Private Shared Function ProtectPassword(value As String) As String
    If String.IsNullOrEmpty(value) Then Return ""
    Dim data As Byte() = System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(value), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
    Return Convert.ToBase64String(data)
  End Function

  ''' <summary>
  ''' Reverses ProtectPassword. If the stored text is not valid Base64 or the current user cannot
  ''' decrypt it, the stored text is returned unchanged and used as the password.
  ''' </summary>
  Private Shared Function UnprotectPassword(value As String) As String
    If String.IsNullOrEmpty(value) Then Return ""
    Try
      Dim data As Byte() = System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(value), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
      Return System.Text.Encoding.UTF8.GetString(data)
    Catch ex As FormatException
      Return value
    Catch ex As System.Security.Cryptography.CryptographicException
      Return value
    End Try
  End Function
#End Region

End Class
