' Wizard dialog that gathers the settings for importing data from a cloud portal: a start and end
' date, the portal login, and two checkbox options. The caller builds it with a clsApplication,
' shows it, and after an OK result reads the public properties. InitForm fills the fields from
' registry settings stored under cRegistryName. BeforeNext checks each page before moving on and
' writes its values back, and BeforeFinish stores the checkbox choices. On the login page the user
' name must carry a cloud number after "#": if it is missing, a list of the account's clouds is
' offered to pick from, then the login and download permission are checked; cmdCheckData runs the
' same lookup and login check without leaving the page.
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Globalization
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class frmAssiImportCloud
    Inherits frmBase

    ''' <summary>
    ''' Section key shared by every registry read and write in this form, so saved values from one
    ''' run are loaded in the next.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportCloud"

    ''' <summary>
    ''' Set by the constructor before InitForm runs; when it is Nothing, InitForm skips loading
    ''' settings and the help button does nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    Public ReadOnly Property ChangedBeobachtungen() As Boolean
        Get
            Return chkChangedBeobachtungen.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedMasterData() As Boolean
        Get
            Return chkChangedMasterData.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns the raw field text; after a cloud is picked this includes the "#" suffix, e.g.
    ''' "Tester#125".
    ''' </summary>
    Public ReadOnly Property Username() As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return txtPassword.Value
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the field is empty or holds Date.MinValue; otherwise only the date part, with
    ''' the time stripped.
    ''' </summary>
    Public ReadOnly Property StartDatum As Date?
        Get
            If HatDatum(txtDatumStart) = False Then Return Nothing
            Return txtDatumStart.DateTime.Date
        End Get
    End Property

    Public ReadOnly Property EndDatum As Date?
        Get
            If HatDatum(txtDatumEnde) = False Then Return Nothing
            Return txtDatumEnde.DateTime.Date
        End Get
    End Property

    ''' <summary>
    ''' _App must be set before InitForm, because InitForm reads the saved settings through it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        _App = Application
        InitForm()
    End Sub

    ''' <summary>
    ''' Cancel result tells the caller to ignore every property value.
    ''' </summary>
    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Return
        _App.System.ShowHelp(clsEnums.eHelpContext.MultiBaseCS_Cloud_Beobachtungen_synchronisieren, "")
    End Sub

    ''' <summary>
    ''' BeforeFinish has already saved the checkbox settings by the time this closes the form with
    ''' OK.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Each checkbox is stored as "1" or "0", the text InitForm reads back through CBool.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeFinish
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", CStr(IIf(ChangedBeobachtungen, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedMasterData", CStr(IIf(ChangedMasterData, "1", "0")))
    End Sub

    ''' <summary>
    ''' Runs when the user tries to leave a page; setting e.Cancel keeps the wizard on that page.
    ''' Each failed check shows a warning and returns at once, so nothing for that page is written
    ''' to the registry unless every check passes.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext
        Dim oCloud As clsCloudService
        Dim oDaten As DataSet = Nothing
        Dim frm As frmListSearch = Nothing
        Dim iCloud As Integer
        Dim strName As String

        Select Case WizardControl.SelectedPage.Name
            ' Both dates must be set before leaving the date page; the start date is checked
            ' first, so when both are empty only its message appears.
            Case Page_ImportDatum.Name
                If HatDatum(txtDatumStart) = False Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Startdatum angegeben", "Bitte geben Sie ein Startdatum für den Import an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True
                    Return
                ElseIf HatDatum(txtDatumEnde) = False Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Enddatum angegeben", "Bitte geben Sie ein Enddatum für den Import an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True
                    Return
                End If

                ' Both dates are stored as dd.MM.yyyy text, e.g. 5 March 2024 becomes
                ' "05.03.2024", which InitForm parses back with the same pattern.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", DatumAlsText(StartDatum))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", DatumAlsText(EndDatum))

            Case Page_Zugangsdaten.Name
                ' Only an empty or blank name or password is rejected here; the server check
                ' further down decides whether they are valid.
                If txtBenutzername.Value.Trim() = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Benutzername angegeben", "Bitte geben Sie Ihren Benutzernamen für das Portal cloud.anbieter.example an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True
                    Return
                ElseIf txtPassword.Value.Trim() = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal cloud.anbieter.example an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    e.Cancel = True
                    Return
                End If

                ' Any exception in the portal checks is wrapped in a new exception and thrown
                ' again, so the page does not finish normally and the registry writes below are
                ' skipped.
                Try
                    oCloud = New clsCloudService(Application)

                    With oCloud
                        .Proxy = Application.Proxy.Proxy
                        .IsForSync = False
                        .IsQueryLogin = False
                    End With

                    ' The name is trimmed before it is sent, but the password is passed exactly as
                    ' typed.
                    oCloud.Username = Username.Trim()
                    oCloud.Password = Password

                    ' A name with no "#" has no cloud number yet, so the clouds for these
                    ' credentials are fetched and offered for selection.
                    If oCloud.Username.Contains("#") = False Then
                        oDaten = oCloud.GetClouds()

                        ' When GetClouds returns Nothing, no list is shown and the check below
                        ' rejects the name that still has no "#".
                        If oDaten Is Nothing = False Then
                            ' Auswahldialog einblenden:
                            frm = New frmListSearch("", "")
                            _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)

                            With frm
                                .SortedColumn = "Bezeichnung"
                                .Datatable = oDaten.Tables(0)
                                .IndexColumn = "ID_Cloud"
                                .HeaderTitle = "MultiBaseCS Cloud auswählen"
                                .Text = "Import aus dem Portal cloud.anbieter.example"
                                .ShowIndexColumn = False
                                .VisibleColumns.Clear()
                                .VisibleColumns.Add("Bezeichnung")
                                .MultiSelect = True
                            End With

                            If frm.ShowDialog(Me) = DialogResult.OK Then
                                ' Benutzername um Cloud-Nummer erweitern:
                                iCloud = CInt(frm.SelectedValue("ID_Cloud"))

                                If iCloud > 0 Then
                                    ' E.g. "Tester" with cloud 125 becomes "Tester#125"; Username
                                    ' reads the updated field, so oCloud.Username now holds the
                                    ' full name too.
                                    txtBenutzername.Value = Username.Trim() & "#" & CStr(iCloud)
                                    oCloud.Username = Username.Trim()
                                End If
                            End If

                            frm.Dispose()
                            oDaten.Dispose()
                        End If
                    End If

                    ' Reached with no "#" when the user cancelled the list, picked an ID of 0 or
                    ' less, or no clouds came back.
                    If oCloud.Username.Contains("#") = False Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Cloud-Nummer fehlt", "Bitte geben Sie Ihren Benutzernamen inkl. der Cloud-Nummer an (z. B.: Tester#125).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        e.Cancel = True
                        Return
                    End If

                    strName = ""
                    ' A result below 1 is a failure code that GetErrorCodeText turns into text;
                    ' strName may carry extra detail filled in by the call, shown on the line
                    ' after it.
                    iCloud = oCloud.CheckLoginData(strName)

                    If iCloud < 1 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Anmeldung fehlgeschlagen", oCloud.GetErrorCodeText(iCloud) & vbNewLine & strName, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        e.Cancel = True
                        Return
                    End If

                    ' Pruefen, ob der User Daten aus dem Portal runterladen kann:
                    If Not oCloud.CanDownloadData() Then
                        ' Reached only after a successful login; a valid account without download
                        ' rights still cannot leave the page.
                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung, Daten aus dem Portal cloud.anbieter.example herunterzuladen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        e.Cancel = True
                        Return
                    End If

                    oCloud = Nothing

                Catch ex As Exception
                    Throw New Exception("Die Berechtigung für das Portal cloud.anbieter.example konnte nicht geprüft werden.", ex)
                End Try

                ' Daten speichern:
                If chkStoreLoginData.Checked Then
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
                End If
                ' Stored as "1" or "0" so InitForm can restore the checkbox with CBool.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", CStr(IIf(chkStoreLoginData.Checked, "1", "0")))
        End Select
    End Sub

    ''' <summary>
    ''' Runs the same cloud selection and login check as the credentials page, but only reports the
    ''' outcome: it neither blocks the wizard nor saves anything, and errors are shown as messages
    ''' instead of being thrown.
    ''' </summary>
    Private Sub cmdCheckData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCheckData.Click
        Dim oCloud As clsCloudService
        Dim iCloud As Integer
        Dim strName As String
        Dim oDaten As DataSet = Nothing
        Dim frm As frmListSearch = Nothing

        Try
            oCloud = New clsCloudService(Application)

            With oCloud
                .Proxy = Application.Proxy.Proxy
                .IsQueryLogin = False
                .IsForSync = False
            End With

            oCloud.Username = Username.Trim()
            oCloud.Password = Password

            If oCloud.Username.Contains("#") = False Then
                oDaten = oCloud.GetClouds()

                If oDaten Is Nothing = False Then
                    ' Auswahldialog einblenden:
                    frm = New frmListSearch("", "")
                    _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)

                    With frm
                        .SortedColumn = "Bezeichnung"
                        .Datatable = oDaten.Tables(0)
                        .IndexColumn = "ID_Cloud"
                        .HeaderTitle = "MultiBaseCS Cloud auswählen"
                        .Text = "Import aus dem Portal cloud.anbieter.example"
                        .ShowIndexColumn = False
                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Bezeichnung")
                        .MultiSelect = True
                    End With

                    If frm.ShowDialog(Me) = DialogResult.OK Then
                        ' Benutzername um Cloud-Nummer erweitern:
                        iCloud = CInt(frm.SelectedValue("ID_Cloud"))

                        If iCloud > 0 Then
                            txtBenutzername.Value = Username.Trim() & "#" & CStr(iCloud)
                            ' Refresh and DoEvents make the extended name show in the field at
                            ' once, before the login request below runs.
                            txtBenutzername.Refresh()
                            oCloud.Username = Username.Trim()

                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If

                    frm.Dispose()
                    oDaten.Dispose()
                End If
            End If

            ' Same rule as on the credentials page: without a cloud number after "#", no login is
            ' attempted.
            If oCloud.Username.Contains("#") = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Cloud-Nummer fehlt", "Bitte geben Sie Ihren Benutzernamen inkl. der Cloud-Nummer an (z. B.: Tester#125).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                Return
            End If

            strName = ""
            iCloud = oCloud.CheckLoginData(strName)

            If iCloud < 1 Then
                Application.ShowMsgBox_Error("Anmeldung fehlgeschlagen", oCloud.GetErrorCodeText(iCloud) & vbNewLine & strName)
                Return
            End If

            ' Beyond the login code, an empty cloud name is also treated as invalid credentials.
            strName = oCloud.GetCloudName()

            If strName.Trim() = "" Then
                Application.ShowMsgBox_Error("Zugangsdaten ungültig", "Die Zugangsdaten für das Portal cloud.anbieter.example sind nicht gültig.")
                Return
            End If

            Application.ShowMsgBox_Info("Zugangsdaten gültig", "Die Zugangsdaten für das Portal cloud.anbieter.example sind gültig." & vbCrLf & vbCrLf & "Name der Cloud: " & strName)

            oCloud = Nothing

        Catch ex As Exception
            ' The exception itself is not shown; every failure inside the Try ends in this one
            ' generic message.
            Application.ShowMsgBox_Error("Zugangsdaten konnten nicht geprüft werden", "Die Zugangsdaten für das Portal cloud.anbieter.example konnten nicht geprüft werden.")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the last saved values into the fields. Each setting has a default ("" or "0") for the
    ''' first run, so a missing entry gives an empty field or an unchecked box.
    ''' </summary>
    Private Sub InitForm()
        WizardControl.HilfeSichtbar = True

        If _App Is Nothing Then Return

        txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
        ' The password is kept as a protected setting and passed through
        ' clsGlobalFunctions.Decrypt while being read, matching Save34uFormSettingGeschuetzt on
        ' save.
        txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", AddressOf clsGlobalFunctions.Decrypt)
        ' CBool turns the stored "1" into True and "0" into False.
        chkStoreLoginData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))

        chkChangedBeobachtungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", "0"))
        chkChangedMasterData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedMasterData", "0"))

        ' An empty or unparsable date setting, e.g. "" on the first run, leaves the date field
        ' empty, so the date page asks for it.
        Dim strDatum As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
        Dim dtDatum As Date

        ' The text is parsed exactly as dd.MM.yyyy, the form written by DatumAlsText. A value that
        ' does not parse leaves the field empty.
        If Date.TryParseExact(strDatum, "dd.MM.yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dtDatum) Then
            txtDatumStart.EditValue = dtDatum
        Else
            txtDatumStart.EditValue = Nothing
        End If

        strDatum = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")

        If Date.TryParseExact(strDatum, "dd.MM.yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dtDatum) Then
            txtDatumEnde.EditValue = dtDatum
        Else
            txtDatumEnde.EditValue = Nothing
        End If

        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.CloudDownload))
    End Sub

    ''' <summary>
    ''' Used both to validate the date page and by the StartDatum and EndDatum properties, so a
    ''' field counts as set only if it has a value and that value is not Date.MinValue.
    ''' </summary>
    Private Shared Function HatDatum(ByVal oFeld As DateEdit) As Boolean
        If oFeld Is Nothing Then Return False
        Return oFeld.EditValue IsNot Nothing AndAlso oFeld.DateTime <> Date.MinValue
    End Function

    ''' <summary>
    ''' Gives "" for no date; otherwise the fixed pattern dd.MM.yyyy, the same pattern InitForm
    ''' parses with TryParseExact.
    ''' </summary>
    Private Shared Function DatumAlsText(ByVal oDatum As Date?) As String
        If oDatum Is Nothing Then Return ""
        Return oDatum.Value.ToString("dd.MM.yyyy")
    End Function
End Class
End Namespace
