' Wizard dialog that gathers the settings for importing observations from a portal: the portal, a
' date range, login data and a flag for changed observations. The constructor loads the last saved
' values from the registry, and the Shown event fills the portal list through clsREST_InSax and
' preselects the saved portal. On every step forward, BeforeNext checks the current page, cancels
' the step with a warning on bad input, and otherwise stores that page's values under
' cRegistryName. Finish and Cancel only set DialogResult and close, so the caller reads the
' results from the read-only properties after an OK result.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel

Namespace DevEx
''' <summary>
''' Assistent für den import von Beobachtungen aus einem KBS Insekten-Portal
''' </summary>
Partial Public Class frmAssiImportInSax : Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Private members"

    ''' <summary>
    ''' Registry section that, together with the application title, holds every setting this form
    ''' reads and writes.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportInSax"

    ''' <summary>
    ''' Set once in the constructor; InitForm returns early when it is Nothing, so the fields then
    ''' keep their designer values.
    ''' </summary>
    Private _App As clsApplication = Nothing

#End Region

#Region "Public properties"

    Public ReadOnly Property ChangedBeobachtungen As Boolean
        Get
            Return chkChangedBeobachtungen.Checked
        End Get
    End Property

    ''' <summary>
    ''' Key of the selected list entry, which is the portal GUID string or the empty GUID string of
    ''' the "- keine Auswahl -" entry.
    ''' </summary>
    Public ReadOnly Property ClientID As String
        Get
            Return txtClient.Value
        End Get
    End Property

    Public ReadOnly Property PortalName As String
        Get
            Return txtClient.DisplayText
        End Get
    End Property

    Public ReadOnly Property EMailAdresse As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Value
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when IsDate rejects the text, for example an empty field; otherwise CDate
    ''' converts it using the current culture.
    ''' </summary>
    Public ReadOnly Property StartDatum As Date?
        Get
            If Not IsDate(txtDatumStart.Value) Then
                Return Nothing
            Else
                Return CDate(txtDatumStart.Value)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as StartDatum, applied to the end date field.
    ''' </summary>
    Public ReadOnly Property EndDatum As Date?
        Get
            If Not IsDate(txtDatumEnde.Value) Then
                Return Nothing
            Else
                Return CDate(txtDatumEnde.Value)
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' InitializeComponent has to run before InitForm, because InitForm writes into the controls it
    ''' creates.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        InitializeComponent()

        _App = Application

        InitForm()
    End Sub

    Private Sub InitForm()
        Me.Text = "Import aus einem KBS Insekten-Portal"

        WizardControl.HilfeSichtbar = True

        If _App Is Nothing Then Exit Sub

        ' Each read falls back to the given default, here an empty string, when nothing has been
        ' saved yet.
        txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
        ' The password is read through the protected variant, matching
        ' Save34uFormSettingGeschuetzt in BeforeNext.
        txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)
        ' The stored "0" or "1" string is converted to Boolean by VB when it is assigned to
        ' Checked, so "1" checks the box and the default "0" leaves it clear.
        chkStoreLoginData.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")

        chkChangedBeobachtungen.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", "0")

        txtDatumStart.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
        txtDatumEnde.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")
    End Sub

    ''' <summary>
    ''' The wait cursor is set and DoEvents is called so the cursor shows before the blocking REST
    ''' call to GetClients.
    ''' </summary>
    Private Sub PortalauswahlFuellen()
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim restInSax As New clsREST_InSax(_App)

        Dim oClients As Dictionary(Of String, String) = restInSax.GetClients
        Dim savedClient As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Portal", "")
        ' Starts on the empty GUID, so if the saved portal is not among the returned clients, the
        ' no-selection entry stays selected.
        Dim selectedClient As String = Guid.Empty.ToString

        txtClient.Clear()

        ' This first entry stands for "no portal"; BeforeNext rejects it through GUID_Empty.
        txtClient.AddItem(Guid.Empty.ToString, "- keine Auswahl -", "", Nothing)

        For Each oClient In oClients
            txtClient.AddItem(oClient.Key, oClient.Value, "", Nothing)

            ' Compared with GUID_Equal rather than plain string equality, because the saved value
            ' was written through FormatGUID_Std.
            If clsGlobalFunctions.GUID_Equal(savedClient, oClient.Key) Then
                selectedClient = oClient.Key
            End If
        Next

        txtClient.Value = selectedClient

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

#Region "Control events"

    Private Sub WizardControl_Cancel(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As System.EventArgs) Handles WizardControl.Finish
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    ''' <summary>
    ''' ChangedBeobachtungen is stored only here, since no BeforeNext case saves it; IIf writes "1"
    ''' or "0", the format InitForm reads back.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", IIf(Me.ChangedBeobachtungen, "1", "0"))
    End Sub

    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        ' Dispatch is by page name; pages not listed move on without checks or saving.
        Select Case WizardControl.SelectedPage.Name

            Case Page_Portalauswahl.Name
                If GUID_Empty(Me.ClientID) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Portal ausgewählt", "Bitte wählen Sie ein Portal für den Import aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True

                    Exit Sub
                End If

                ' Saved only after the check above, so a rejected empty choice never overwrites
                ' the stored portal.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Portal", FormatGUID_Std(Me.ClientID))

            Case Page_ImportDatum.Name
                ' The start date is checked first, so when both dates are missing, only the start
                ' date warning appears.
                If Not IsDate(txtDatumStart.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Startdatum angegeben", "Bitte geben Sie ein Startdatum für den Import an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True

                    Exit Sub
                ElseIf Not IsDate(txtDatumEnde.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Enddatum angegeben", "Bitte geben Sie ein Enddatum für den Import an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True

                    Exit Sub
                End If

                ' The dates are stored as the entered text, which InitForm puts back into the
                ' fields unchanged.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", txtDatumStart.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", txtDatumEnde.Value)

            Case Page_Zugangsdaten.Name
                ' Trim makes a value of only spaces count as missing.
                If txtBenutzername.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben", "Bitte geben Sie Ihre E-Mail-Adresse für das Portal " & Me.txtClient.DisplayText & " an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True

                    Exit Sub
                ElseIf txtPassword.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal " & Me.txtClient.DisplayText & " an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True

                    Exit Sub
                Else
                    Dim sUser As String
                    Dim restInSax As New clsREST_InSax(_App)

                    ' An empty return counts as failed login data and keeps the wizard on this
                    ' page.
                    sUser = restInSax.CheckLoginData(Me.ClientID, Me.EMailAdresse, Me.Password)

                    If sUser = "" Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Zugangsdaten ungültig", "Bitte geben Sie gültige Zugangsdaten für das Portal " & Me.txtClient.DisplayText & " an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        e.Cancel = True

                        Exit Sub
                    End If
                End If

                ' Reached only after CheckLoginData returned a non-empty value. When the box is
                ' clear, empty strings overwrite any stored e-mail and password, so InitForm
                ' restores nothing next time.
                If chkStoreLoginData.Checked Then
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
                End If
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", IIf(chkStoreLoginData.Checked, "1", "0"))
        End Select
    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Exit Sub

    End Sub

    ''' <summary>
    ''' Filling on Shown rather than in the constructor lets the form appear before the REST call
    ''' runs.
    ''' </summary>
    Private Sub frmAssiImportInSax_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        PortalauswahlFuellen()
    End Sub

    Private Sub txtClient_ValueChanged(Sender As Object) Handles txtClient.ValueChanged
        ' Choosing the no-selection entry only resets the title; the other branch also puts the
        ' portal name into the credentials page description and group caption.
        If GUID_Equal(txtClient.Value, Guid.Empty.ToString) Then
            Me.Text = "Import aus einem KBS Insekten-Portal"
        Else
            Me.Text = "Import aus dem Portal " & txtClient.DisplayText

            Me.Page_Zugangsdaten.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal " & txtClient.DisplayText & " ein."
            Me.grpZugangsdaten.Text = "Zugangsdaten zum Portal " & Beschriftung.Wortgetreu(txtClient.DisplayText)
        End If
    End Sub

#End Region
End Class
End Namespace
