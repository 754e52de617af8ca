' Wizard dialog that collects a sender name, an e-mail address and a description before a table
' export; the caller reads them through UserName, EMail and Description after DialogResult OK.
' Setting Application loads the last name and e-mail from form settings stored under cRegistryName
' and refreshes the texts. Setting Type only refreshes the texts. BeforeFinish blocks finishing
' until all three fields are non-blank. Finish saves name and e-mail and closes with OK, and
' Cancel closes with Cancel. The description is not saved.
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Ak.Standard.BaseClasses

Namespace DevEx
Public Class frmAssiExportTable
    Private Const cRegistryName As String = "Assistents.frmAssiExportTable"

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' KorrekturElemente is the default and the only case RefreshDesign handles; any other value
    ''' leaves the designer texts unchanged.
    ''' </summary>
    Private _Type As clsEnums.eInterfaceTableType = clsEnums.eInterfaceTableType.KorrekturElemente

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' The constructor assigns this property after InitializeComponent, so the text
            ' controls exist when InitForm fills them.
            Call InitForm()
        End Set
    End Property

    Public Property Type As clsEnums.eInterfaceTableType
        Get
            Return _Type
        End Get
        Set(value As clsEnums.eInterfaceTableType)
            _Type = value
            Call RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Each getter trims on every read, so surrounding blanks never reach the caller.
    ''' </summary>
    Public ReadOnly Property UserName As String
        Get
            Return txtUserName.Value.Trim()
        End Get
    End Property

    Public ReadOnly Property EMail As String
        Get
            Return txtEMail.Value.Trim()
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return txtDescription.Value.Trim()
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

    '######################################################################################

    ' Form wird initialisiert
    Private Sub InitForm()
        ' Without an application the fields stay empty, but the design texts are still refreshed
        ' below.
        If (_App IsNot Nothing) Then
            ' Daten aus letztem Aufruf lessen
            txtEMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            txtUserName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserName", "")
        End If

        ' Design mit den Programmdaten aktualisieren
        RefreshDesign()
    End Sub

    ' Design mit den Programmdaten aktualisieren
    Private Sub RefreshDesign()
        Select Case Type
            Case clsEnums.eInterfaceTableType.KorrekturElemente
                grp_Main.Text = "Absender und Beschreibung"
                Page_Main.DescriptionText = "Die Korrekturliste wird in den Online-Speicher übertragen. Geben Sie an, von wem sie stammt und was sie enthält."
                Page_Main.Text = "Angaben zum Export"
                Me.Text = "Korrekturliste exportieren"
        End Select
    End Sub

    ' Wizard laden
    Private Sub frmAssiExportTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only one page is used, so there is no way back and finishing is allowed from the start.
        With WizardControl
            .ZurueckSichtbar = False
            .FertigErlaubt = True
        End With
    End Sub

    ' Wizard wird abgebrochehn
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ' Wizard wird verlassen
    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        Dim sError As String = ""

        ' Daten ueberpruefen
        Dim Ctl As Control = Nothing
        ' Fields are checked in the order name, e-mail, description; only the first blank one is
        ' reported and focused, and input made only of spaces counts as blank.
        If (txtUserName.Value.Trim() = "") Then
            sError = "Bitte geben Sie Ihren Namen an."
            Ctl = txtUserName
        ElseIf (txtEMail.Value.Trim() = "") Then
            sError = "Bitte geben Sie Ihre E-Mail-Adresse an."
            Ctl = txtEMail
        ElseIf (txtDescription.Value.Trim() = "") Then
            sError = "Bitte geben Sie eine Beschreibung zum Inhalt Ihres Datenpaketes an."
            Ctl = txtDescription
        End If

        ' Fehler anzeigen
        If (sError <> "") Then
            ' When no application is set, the form caption serves as the message title.
            clsTaskDialog.ZeigeMeldung(Nothing, "Angaben unvollständig", sError, If(_App IsNot Nothing, _App.Version.AppTitle, Me.Text), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Ctl.Focus()
            ' e.Cancel is set only when a field is blank; a complete form leaves it untouched.
            e.Cancel = True
        End If
    End Sub

    ' Wizard abgeschlossen
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' Einstellungen speichern
        If (_App IsNot Nothing) Then
            ' Stored under the same keys InitForm reads, so the next opening is prefilled; the
            ' untrimmed control values are saved, and nothing is saved without an application.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtEMail.Value)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserName", txtUserName.Value)
        End If

        ' Wizard beenden und Ergebnis uebergeben
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
