' A wizard dialog collects the options for importing observations from the artenfinder.net portal:
' the source (Herkunft) GUID, species type, date range, federal state, filter check boxes and
' portal login. The constructor fills the controls from per-form registry settings through
' InitForm and CheckCombo. BeforeNext validates the current page and saves that page's values. On
' the login page it also verifies the credentials through clsREST_Artenfinder and keeps the
' returned token. BeforeFinish saves the source and the check boxes, Finish and Cancel set
' DialogResult, and the caller reads the public read-only properties once the dialog returns OK.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Controls
Imports Microsoft.Samples

Namespace DevEx
Public Class frmAssiImportArtenfinder
    ''' <summary>
    ''' Section name passed to every registry read and write in this form, so the loading code and
    ''' the saving code must use the same keys under it.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportArtenfinder"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Filled in BeforeNext with the result of CheckLoginData; an empty string means the portal
    ''' rejected the login.
    ''' </summary>
    Private Property Token As String = ""

    Public ReadOnly Property GUID_Herkunft As String
        Get
            ' The raw dropdown value is normalised with FormatGUID_Std; CheckCombo falls back to
            ' the formatted empty GUID when nothing matches.
            Return clsGlobalFunctions.FormatGUID_Std(CStr(txtHerkunft.Value))
        End Get
    End Property

    Public ReadOnly Property Artentyp As Integer
        Get
            ' Yields one of the three keys added in InitForm: 0 no restriction, 1 animals only, 2
            ' plants and fungi only.
            Return CType(cboArtentyp.Value, Integer)
        End Get
    End Property

    Public ReadOnly Property ChangedBeobachtungen As Boolean
        Get
            Return chkChangedBeobachtungen.Checked
        End Get
    End Property

    Public ReadOnly Property OnlyWithCoords As Boolean
        Get
            Return chkOnlyCoords.Checked
        End Get
    End Property

    Public ReadOnly Property OnlyProtectedArten As Boolean
        Get
            Return chkOnlyProtectedArten.Checked
        End Get
    End Property

    Public ReadOnly Property OnlyArten As Boolean
        Get
            Return chkOnlyArten.Checked
        End Get
    End Property

    Public ReadOnly Property Benutzername As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property

    Public ReadOnly Property PasswordSHA1 As String
        Get
            ' The hash is recomputed from the current password text on each read, and this hash,
            ' not the plain text, is what BeforeNext sends to CheckLoginData.
            Return clsGlobalFunctions.SHA1StringHash(txtPassword.Value, False, 0)
        End Get
    End Property

    Public ReadOnly Property StartDatum As Date?
        Get
            ' Returns Nothing for an empty or unparsable entry; BeforeNext stops the user leaving
            ' the date page in that state, but the property itself does not.
            If Not IsDate(txtDatumStart.Value) Then Return Nothing
            Return CDate(txtDatumStart.Value)
        End Get
    End Property

    Public ReadOnly Property EndDatum As Date?
        Get
            If Not IsDate(txtDatumEnde.Value) Then Return Nothing
            Return CDate(txtDatumEnde.Value)
        End Get
    End Property

    Public ReadOnly Property Bundesland As eBundeslaender
        Get
            Return cboBundesland.Bundesland
        End Get
    End Property

    ''' <summary>
    ''' Application may be Nothing, in which case InitForm sets the title and help button but loads
    ''' no stored settings.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()
        InitializeComponent()

        _App = Application
        InitForm()
    End Sub

    Private Sub InitForm()
        Me.Text = "Import aus dem Portal artenfinder.net"

        WizardControl.HilfeSichtbar = True

        ' Every statement below reads from the registry through _App, so a missing application
        ' leaves the controls at their designer defaults.
        If _App Is Nothing Then Exit Sub

        ' Each setting falls back to the default given as last argument; check boxes are stored as
        ' "0" or "1", so CBool("1") gives True and the default "0" gives False.
        txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LoginName", "")
        txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)
        chkStoreLoginData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))

        chkOnlyArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyArten", "0"))
        chkOnlyProtectedArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyProtectedArten", "0"))
        chkOnlyCoords.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyWithCoords", "0"))
        chkChangedBeobachtungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", "0"))

        txtDatumStart.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
        txtDatumEnde.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")
        ' The state is stored as the integer value of the enum, with Deutschland as default when
        ' no entry exists yet.
        cboBundesland.Bundesland = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bundesland", CStr(eBundeslaender.Deutschland))), eBundeslaender)
        ' Clearing first keeps the three entries from being added twice; the stored value is
        ' assigned only after the items exist so it can match one of them.
        cboArtentyp.Clear()
        cboArtentyp.AddItem(0, "keine Einschränkung", "", Nothing)
        cboArtentyp.AddItem(1, "nur Tiere", "", Nothing)
        cboArtentyp.AddItem(2, "nur Pflanzen & Pilze", "", Nothing)
        cboArtentyp.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Artentyp", CStr(0))

        ' Runs last so the source dropdown is built and the remembered GUID selected after all
        ' other controls are filled.
        CheckCombo(txtHerkunft, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Herkunft", ""))
    End Sub

    ''' <summary>
    ''' Acts only when Control is txtHerkunft; any other control passes through untouched.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object,
                           ByVal sValue As String)

        Dim sEntries As New List(Of String)

        If Control Is txtHerkunft Then
            ' A blank stored value becomes the formatted empty GUID, which is also the fallback
            ' further down.
            If sValue.Trim = "" Then
                sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            ' Rebuilds the dropdown table when none exists yet, or when the shared Herkunft
            ' dataset reports a change since the Ticks stamp last stored on the control.
            If txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, txtHerkunft.Ticks) Then
                sEntries.Clear()
                sEntries.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

                With txtHerkunft
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                                  sEntries)
                End With
            Else
                ' Otherwise the existing table is reused and only ClearValues is applied to it.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If

            ' Adds the wanted GUID to the table when it is absent, so a remembered source can
            ' still be selected.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
            End If

            ' If the value is still not in the table after AddValue, selection falls back to the
            ' empty GUID instead of an unknown entry.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then
                sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
            txtHerkunft.Value = sValue
            ' Stamping the dataset's current ticks lets the next call skip the rebuild unless the
            ' dataset changed again.
            txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        End If
    End Sub

    ''' <summary>
    ''' The caller distinguishes an aborted wizard by DialogResult.Cancel.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' DialogResult.OK tells the caller the public properties hold validated input.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the source and the four check boxes are saved here; dates, state, species type and
    ''' login were already saved when their pages were left in BeforeNext.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Herkunft", Me.GUID_Herkunft)
        ' Booleans are written as "1" or "0" to match the CBool conversion in InitForm.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", CStr(IIf(Me.ChangedBeobachtungen, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyArten", CStr(IIf(Me.OnlyArten, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyProtectedArten", CStr(IIf(Me.OnlyProtectedArten, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyWithCoords", CStr(IIf(Me.OnlyWithCoords, "1", "0")))
    End Sub

    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        ' The page name is compared in a Select Case True so each Case can test against a page's
        ' Name property.
        Dim lwizPage As String = WizardControl.SelectedPage.Name

        Select Case True
            Case lwizPage = Page_ImportDatum.Name
                ' Setting e.Cancel keeps the wizard on the current page; Exit Sub stops any later
                ' checks and skips saving.
                If Not IsDate(txtDatumStart.Value) Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Startdatum angegeben", "Bitte geben Sie ein Startdatum für den Import an.",
                                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                If Not IsDate(txtDatumEnde.Value) Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Enddatum angegeben", "Bitte geben Sie ein Enddatum für den Import an.",
                                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                ' These values are written only after both dates passed IsDate, so an invalid date
                ' is never remembered.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", txtDatumStart.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", txtDatumEnde.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Bundesland", CStr(cboBundesland.Bundesland))
                ' The combo value is converted with CInt and stored as text, the form InitForm
                ' reads back.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Artentyp", CStr(CInt(cboArtentyp.Value)))

            Case lwizPage = Page_Zugangsdaten.Name
                If txtBenutzername.Value.Trim = "" Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben", "Bitte geben Sie Ihre E-Mail-Adresse für das Portal artenfinder.net an.",
                                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                If txtPassword.Value.Trim = "" Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal artenfinder.net an.",
                                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                ' A non-empty token from the portal is the only condition for leaving the login
                ' page once both fields are filled.
                Dim locREST As New clsREST_Artenfinder(_App)
                Token = locREST.CheckLoginData(txtBenutzername.Value, Me.PasswordSHA1)
                If Token = "" Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Keine gültigen Zugangsdaten",
                                        TaskDialogIcon.Warning, "Bitte geben Sie gültige Zugangsdaten für das Portal ArtenFinder.net an.",
                                        TaskDialogCommonButtons.Ok, "", 200,
                                        "", TaskDialogIcon.Information)

                    e.Cancel = True
                    Exit Sub
                End If

                ' When storing is switched off, empty strings overwrite the name and password, so
                ' previously remembered credentials are removed.
                If chkStoreLoginData.Checked Then
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LoginName", txtBenutzername.Value)
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LoginName", "")
                    _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
                End If
                ' The choice itself is saved so InitForm can restore the check box state.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", CStr(IIf(chkStoreLoginData.Checked, "1", "0")))

        End Select
    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        ' Help needs the application object, so without one the click does nothing.
        If _App Is Nothing Then Exit Sub
        _App.System.ShowHelp(clsEnums.eHelpContext.Importfunktionen, "")
    End Sub

End Class
End Namespace
