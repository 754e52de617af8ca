' Runs a two-page product activation wizard: a page for account credentials and a finish page. The
' constructor sets German captions, fills in the last saved username, picks a window title by
' application type and calls RefreshDesign to link the pages. Leaving the credentials page runs
' BeforeNext, which checks the input, saves the username and asks License_Account.HasLicense for a
' verdict; any failure status cancels the move so the user stays on the page. Finish and Cancel
' set DialogResult and close, so the caller learns the outcome from ShowDialog. All resources,
' stored settings, licensing, help and proxy access go through the shared _App object.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Components.Forms

Public Class frmAssiLicense

#Region "Declarations"
  ''' <summary>
  ''' Set once in the constructor; every other member reads it. RefreshDesign exits early when it is
  ''' Nothing.
  ''' </summary>
  Private _App As BaseClasses.clsApplication = Nothing
  ''' <summary>
  ''' Key for the stored username, read in the constructor and written in BeforeNext; both must use
  ''' the same key for the name to be filled in on the next run.
  ''' </summary>
  Private Const cRegistryName As String = "Assistents.frmAssiLicense"
  Private Const cApplicationName As String = "MultiBaseCS"
#End Region

#Region "Properties"
  ''' <summary>
  ''' Returns the raw text; BeforeNext trims it for the empty check and for saving, but HasLicense
  ''' receives it untrimmed.
  ''' </summary>
  Private ReadOnly Property UserName() As String
    Get
      Return Me.txtUserName.Value
    End Get
  End Property

  Private ReadOnly Property Password() As String
    Get
      Return Me.txtPassword.Value
    End Get
  End Property
#End Region

#Region "Form Events"

#Region "New / Initialize"
  Public Sub New(ByVal Application As BaseClasses.clsApplication)
    MyBase.New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me._App = Application

    ' RefreshDesign runs at the end of the constructor and sets the cancel caption again as
    ' "Abbrechen" without the ampersand, so that text is the one shown.
    Me.WizardControl.CancelButton.Text = "&Abbrechen"
    Me.WizardControl.FinishButton.Text = "&Fertigstellen"
    Me.WizardControl.HelpButton.Text = "&Hilfe"
    Me.cmdSetProxy.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.proxy)
    Me.cmdSetProxy.ToolTipTitle = "Proxy-Einstellungen anpassen"

    With Me.Page_UserAccount_Benutzerdaten
      .Description = "Bitte geben Sie nun Ihre Kontoinformationen für das MultiBaseCS-Benutzerkonto an."
      .Title = "Produktaktivierung"
      .CancelOverFinish = False
      .HelpVisible = True
      .HelpEnabled = True
    End With

    With Me.Page_UserAccount_Fertigstellen
      .Description = "Sie können " & Me._App.Version.AppTitle & " nun voll umfänglich nutzen."
      .Title = "Produktaktivierung"
      .CancelOverFinish = False
      .HelpVisible = True
      .HelpEnabled = True
    End With
    
    ' Empty on first use; later holds the trimmed name saved by the last BeforeNext that passed
    ' both input checks.
    Me.txtUserName.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Username", "")
      
    Me.PictureBox.Image = Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.newuser)
    Me.PictureBox.BorderStyle = Windows.Forms.BorderStyle.None
    Me.PictureBox.SizeMode = Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.PictureBox.Visible = True
    
    ' Any other application type keeps the caption set in the designer.
    Select Case Me._App.Version.AppType
      Case eAppType.Home
        Me.Text = "Aktivierung MultiBaseCS Home"
      Case eAppType.Professional
        Me.Text = "Aktivierung MultiBaseCS Professional"
    End Select

    RefreshDesign()
  End Sub

  Private Sub RefreshDesign()
    If Me._App Is Nothing Then Exit Sub

    With Me.Page_UserAccount_Benutzerdaten
      ' NextPage and PreviousPage fix the page order; only the second page enables Finish, so the
      ' dialog can end with OK only after leaving the first page.
      .NextPage = Me.Page_UserAccount_Fertigstellen

      .BackEnabled = True
      .FinishEnabled = False
      .NextEnabled = True
      .Visible = True
    End With

    With Me.Page_UserAccount_Fertigstellen
      .PreviousPage = Me.Page_UserAccount_Benutzerdaten

      .BackEnabled = True
      .FinishEnabled = True
      .NextEnabled = False
      .Visible = True
    End With

    Me.lblFinishUserAccount.Text = "Vielen Dank, dass Sie sich für dieses Produkt entschieden haben." & vbNewLine & vbNewLine & Me._App.Version.AppTitle & " wurde erfolgreich aktiviert." & vbNewLine & vbNewLine & "Wir wünschen Ihnen viel Freude mit " & Me._App.Version.AppTitle & "!"

    Me.WizardControl.CancelButton.Text = "Abbrechen"

  End Sub

#End Region

#Region " Wizard Events "

  Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
    ' Dispatches on page name; only the credentials page has checks, and any other page passes
    ' straight through.
    Dim Name As String = WizardControl.SelectedPage.Name
    
    Select Case Name
      Case Me.Page_UserAccount_Benutzerdaten.Name
        ' Whitespace-only input counts as empty; setting Cancel keeps the wizard on this page.
        If Me.UserName.Trim = "" Then
          MessageBox.Show("Bitte geben Sie Ihren Benutzernamen an.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          e.Cancel = True
          Me.txtUserName.Focus()
          Exit Sub
        End If

        If Me.Password.Trim = "" Then
          MessageBox.Show("Bitte geben Sie Ihr Kennwort an.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          e.Cancel = True
          Me.txtPassword.Focus()
          Exit Sub
        End If

        ' Saved before the license check, so the name is remembered even when activation then
        ' fails.
        _App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "Username", Me.UserName.Trim)

        ' DoEvents lets the wait cursor paint before HasLicense blocks the UI thread.
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        Me._App.License_Account.IsQueryLogin = False
        Dim udtLicenseData As BaseClasses.clsUserLicense.udtLicenseData = Me._App.License_Account.HasLicense(Me.UserName, Me.Password)

        Me.Cursor = Windows.Forms.Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

        ' Only these three groups of statuses cancel; any other status leaves Cancel false and the
        ' wizard moves to the finish page. For example, Expired shows a message and stays.
        Select Case udtLicenseData.Status
          Case BaseClasses.clsUserLicense.eLicenseStatus.DataNotValid
            ' A message returned with the result is preferred over the generic text.
            If udtLicenseData.ErrMsg.Trim <> "" Then
              MessageBox.Show(udtLicenseData.ErrMsg.Trim, "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
              MessageBox.Show("Die Benutzerdaten sind nicht gültig.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            e.Cancel = True
            Exit Sub
            
          Case BaseClasses.clsUserLicense.eLicenseStatus.HasError, BaseClasses.clsUserLicense.eLicenseStatus.HasErrorNoLicense
            If udtLicenseData.ErrMsg.Trim <> "" Then
              MessageBox.Show(udtLicenseData.ErrMsg.Trim, "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
              MessageBox.Show("Bei der Verarbeitung ist ein Fehler aufgetreten.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            e.Cancel = True
            Exit Sub

          Case BaseClasses.clsUserLicense.eLicenseStatus.Expired
            If udtLicenseData.ErrMsg.Trim <> "" Then
              MessageBox.Show(udtLicenseData.ErrMsg.Trim, "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
              MessageBox.Show("Die Lizenz ist abgelaufen.", "Produktaktivierung", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            e.Cancel = True
            Exit Sub
        End Select
    End Select

    ' Resets the cursor on the path where no license check ran; after a check that did not cancel,
    ' it repeats the earlier reset.
    Me.Cursor = Windows.Forms.Cursors.Default
    Me.UseWaitCursor = False
    System.Windows.Forms.Application.DoEvents()
  End Sub

  Private Sub WizardControl_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
    ' OK reaches the caller only through Finish, which is enabled only on the second page.
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub WizardControl_CancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

#End Region
  
  ''' <summary>
  ''' Narrows the description label more when a picture is present so it leaves room for the image;
  ''' LogicalToDeviceUnits scales for DPI. At 96 DPI, a 500-pixel panel gives a width of 403 with an
  ''' image and 470 without.
  ''' </summary>
  Private Sub frmAssiLicense_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    If Me.PictureBox.Image Is Nothing Then
      Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
    Else
      Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
    End If
    ' Always starts on the credentials page, whatever page the designer had selected.
    Me.WizardControl.SelectedPage = Me.Page_UserAccount_Benutzerdaten
  End Sub

  ''' <summary>
  ''' The title-bar help button and the wizard's help button both open the same help topic.
  ''' </summary>
  Private Sub frmAssiLicense_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
    _App.System.ShowHelp(eHelpContext.Installation_Produktaktivierung, "")
  End Sub

  Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
    _App.System.ShowHelp(eHelpContext.Installation_Produktaktivierung, "")
  End Sub

#End Region

#Region "Help"

  ''' <summary>
  ''' Opens the account web page with the system's default handler for the address.
  ''' </summary>
  Private Sub lblAccountLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAccountLink.LinkClicked
    Dim url As String = "https://account.example/"

    System.Diagnostics.Process.Start(url)
  End Sub

  Private Sub cmdSetProxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetProxy.Click
    Dim frm As New frmProxy
    frm.Proxy = Me._App.Proxy.Proxy
    ' The proxy is changed only when the dialog returns OK; any other result leaves the current
    ' setting unchanged.
    If frm.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

    Me._App.Proxy.SetProxy(frm.Proxy)
  End Sub

#End Region

End Class
