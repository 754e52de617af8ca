Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiImportNaturgucker
  '------------------------------------------------------
  ' REGISTRY PATH
  '------------------------------------------------------
  Const cRegistryName As String = "Assistents.frmAssiImportNaturgucker"

  '------------------------------------------------------
  ' PROPERTIES
  '------------------------------------------------------
  Private _App As BaseClasses.clsApplication = Nothing

  ''' <summary>
  ''' Returns the dropdown value normalized by FormatGUID_Std, the same formatter CheckCombo uses
  ''' for its empty-GUID fallback, so saved and reloaded values share one format.
  ''' </summary>
  Public ReadOnly Property GUID_Beobachter As String
    Get
      Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtBeobachter.Value)
    End Get
  End Property
  Public ReadOnly Property GUID_Herkunft As String
    Get
      Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtHerkunft.Value)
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
  Public ReadOnly Property OnlyEigeneDaten As Boolean
    Get
      Return chkNurEigeneDaten.Checked
    End Get
  End Property

  Public ReadOnly Property EMailAdresse As String
    Get
      Return txtBenutzername.Value
    End Get
  End Property
  ''' <summary>
  ''' Computed on each read from the current password text. The hash, not the typed text, is what
  ''' gets sent to CheckLoginData; the registry stores the typed text instead.
  ''' </summary>
  Public ReadOnly Property PasswordMD5 As String
    Get
      Return NORNERIO.Standard.Components.clsGlobalFunctions.MD5StringHash(txtPassword.Value, False)
    End Get
  End Property

  ''' <summary>
  ''' Yields Nothing when the text does not parse as a date. IsDate and CDate both use the current
  ''' culture, so "31.12.2020" parses under a German culture.
  ''' </summary>
  Public ReadOnly Property StartDatum As Date?
    Get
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

  '------------------------------------------------------
  ' INITIALIZATION
  '------------------------------------------------------
  Public Sub New(ByVal Application As BaseClasses.clsApplication)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    _App = Application
    ' Must run after InitializeComponent, because InitForm writes into designer-created controls.
    InitForm()
  End Sub

  '------------------------------------------------------
  Private Sub InitForm()
    Text = "Import aus dem Portal naturgucker.de"

    ' Shows the wizard's help button, whose click is handled by WizardControl_Help.
    WizardControl.HilfeSichtbar = True

    'Einstellungen aus Registry laden
    If _App Is Nothing Then Return
    ' Every setting is read under the application title and cRegistryName. If _App is Nothing, the
    ' early return leaves controls at their designer defaults and both dropdowns unfilled.
    txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
    txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)
    ' Stored "0"/"1" strings convert implicitly to Boolean: "1" gives True, "0" gives False. Only
    ' OnlyEigeneDaten defaults to checked, via its "1" default.
    chkStoreLoginData.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")
    chkOnlyArten.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyArten", "0")
    chkOnlyProtectedArten.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyProtectedArten", "0")
    chkOnlyCoords.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyWithCoords", "0")
    chkChangedBeobachtungen.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", "0")
    chkNurEigeneDaten.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyEigeneDaten", "1")

    txtDatumStart.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
    txtDatumEnde.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")


    ' Fills each dropdown and selects the stored GUID. An empty stored value falls back to the
    ' empty GUID inside CheckCombo.
    CheckCombo(txtBeobachter, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Beobachter", ""))
    CheckCombo(txtHerkunft, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Herkunft", ""))
  End Sub

  ''' <summary>
  ''' Control is compared by reference with the two dropdown fields; any other control leaves this
  ''' method without effect. Each branch rebuilds its data table when none is attached or the shared
  ''' dataset changed since the control's Ticks stamp, and otherwise calls ClearValues on the
  ''' existing table. It then adds sValue if absent, falls back to the empty GUID if the value is
  ''' still missing, sets the selection and records the dataset's current ticks.
  ''' </summary>
  Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

    Dim lDisplayMembers As New List(Of String)
    If Control Is txtBeobachter Then
      If sValue.Trim = "" Then sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      ' The plain Or evaluates IsUpdated even when DataTable is Nothing, using whatever Ticks the
      ' control holds at that point.
      If txtBeobachter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBeobachter.Ticks) Then
        lDisplayMembers.Clear()
        lDisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
        With txtBeobachter
          .Type = FilterTextBox.eType.DropDownList
          .OwnerForm = ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter), lDisplayMembers)
        End With
      Else
        With txtBeobachter
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End With
      End If
      ' Makes sure the stored GUID can be selected even if the standard table did not contain it.
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
        With txtBeobachter
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
        End With
      End If
      ' If AddValue could not make the value available, the selection drops to the empty GUID.
      ' BeforeFinish then rejects that and asks for an observer.
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
        sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If
      If txtBeobachter.MustRefresh Then txtBeobachter.Refresh()
      txtBeobachter.Value = sValue
      ' Stamps the dataset version just loaded, so the next call's IsUpdated check can tell
      ' whether a rebuild is needed.
      txtBeobachter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
    End If
    ' Mirrors the observer branch step for step with the Herkunft dataset type. Changes to one
    ' branch usually belong in both.
    If Control Is txtHerkunft Then
      If sValue.Trim = "" Then sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      If txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, txtHerkunft.Ticks) Then
        lDisplayMembers.Clear()
        lDisplayMembers.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
        With txtHerkunft
          .Type = FilterTextBox.eType.DropDownList
          .OwnerForm = ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft), lDisplayMembers)
        End With
      Else
        With txtHerkunft
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        End With
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
        With txtHerkunft
          _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
        End With
      End If
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
        sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If
      If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
      txtHerkunft.Value = sValue
      txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
    End If
  End Sub

#Region " WIZARD CONTROL EVENTS "
  Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
    ' A Cancel result tells the caller to ignore the property values.
    DialogResult = Windows.Forms.DialogResult.Cancel
    Close()
  End Sub
  Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
    DialogResult = Windows.Forms.DialogResult.OK
    Close()
  End Sub

  ''' <summary>
  ''' Only an empty observer blocks finishing; Herkunft may remain the empty GUID. Dates and login
  ''' data were already saved page by page in BeforeNext, so this saves only the dropdown and filter
  ''' choices.
  ''' </summary>
  Private Sub WizardControl_BeforeFinish(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(txtBeobachter.Value) Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Kein Beobachter angegeben", "Bitte geben Sie einen Beobachter für den Import an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
      e.Cancel = True
    Else 'Einstellungen in Registry speichern
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Beobachter", GUID_Beobachter)
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Herkunft", GUID_Herkunft)
      ' IIf produces the same "1"/"0" strings that InitForm converts back to Boolean.
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", IIf(ChangedBeobachtungen, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyArten", IIf(OnlyArten, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyProtectedArten", IIf(OnlyProtectedArten, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyWithCoords", IIf(OnlyWithCoords, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyEigeneDaten", IIf(OnlyEigeneDaten, "1", "0"))
    End If
  End Sub
  Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
    ' Dispatches on the current page's name. Pages other than the date and login pages advance
    ' without checks, and each failed check sets e.Cancel to keep the user on the page.
    Select Case WizardControl.SelectedPage.Name
      Case Page_ImportDatum.Name
        'Startdatum angegeben?
        If Not IsDate(txtDatumStart.Value) Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein Startdatum angegeben", "Bitte geben Sie ein Startdatum für den Import an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Return
        End If
        'Enddatum angegeben?
        If Not IsDate(txtDatumEnde.Value) Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein Enddatum angegeben", "Bitte geben Sie ein Enddatum für den Import an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Return
        End If
        'Einstellungen in Registry speichern
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", txtDatumStart.Value)
        ' Saves the raw date text, so InitForm restores exactly what was typed.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", txtDatumEnde.Value)

      Case Page_Zugangsdaten.Name
        'eMail-Adresse angegeben?
        If txtBenutzername.Value.Trim = "" Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben", "Bitte geben Sie Ihre E-Mail-Adresse für das Portal naturgucker.de an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Return
        End If
        'Kennwort angegeben?
        If txtPassword.Value.Trim = "" Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal naturgucker.de an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Return
        End If
        'Zugangsdaten prüfen
        Dim REST_Portal As New BaseClasses.clsREST_Naturgucker(_App)
        ' Contacts the portal with the e-mail and the MD5 hash each time Next is pressed on this
        ' page. A rejected login keeps the wizard on the page and saves nothing.
        If Not REST_Portal.CheckLoginData(txtBenutzername.Value, PasswordMD5) Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Zugangsdaten ungültig", "Bitte geben Sie gültige Zugangsdaten für das Portal naturgucker.de an.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Return
        Else
          'Einstellungen in Registry speichern
          If chkStoreLoginData.Checked Then
            ' Runs only after a successful login check. Leaving the box unchecked writes empty
            ' values, which overwrites credentials stored earlier.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
            _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
          Else
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
          End If
          ' The check box state is stored separately, so InitForm can restore the choice even when
          ' the credentials were blanked.
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", IIf(chkStoreLoginData.Checked, "1", "0"))
        End If
    End Select
  End Sub

  Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
    ' Guarded like InitForm, since help can be requested on a form built without an application
    ' object.
    If _App Is Nothing Then Return
    _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Import_Naturgucker, "")
  End Sub

#End Region

End Class
End Namespace
