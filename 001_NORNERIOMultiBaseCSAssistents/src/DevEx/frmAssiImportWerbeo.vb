' Wizard dialog that gathers what an import from the WerBeo portal needs: login data, portal,
' project (survey), date range, origin and filter options. InitForm reads stored choices back from
' per-form settings. BeforeNext validates the page being left, writes settings and fills the next
' page's lists through the lazily created REST client. A successful login loads the portals, and a
' portal change then reloads or blanks the project list. BeforeFinish requires a portal and saves
' the remaining options; results are exposed through read-only properties, and DialogResult tells
' whether the wizard finished.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx

    Public Class frmAssiImportWerbeo
        Inherits Standard.Controls.DevEx.frmBase

#Region " Membervariablen "

        ''' <summary>
        ''' Key under which every setting of this form is stored, together with the application
        ''' title; changing it leaves previously saved values unreachable.
        ''' </summary>
        Private Const cRegistryName As String = "Assistents.frmAssiImportWerbeo"

        ''' <summary>
        ''' Application context passed to the constructor; supplies settings, combo datasets,
        ''' dialogs and help, and is handed to the REST client.
        ''' </summary>
        Private _App As clsApplication = Nothing
        ''' <summary>
        ''' Stays Nothing until the Rest property is first read.
        ''' </summary>
        Private _Rest As clsREST_Werbeo = Nothing

#End Region   ' Membervariablen

#Region " Eigenschaften "

        ''' <summary>
        ''' Builds the REST client from _App on first access and reuses it afterwards, so the login
        ''' check, the portal query and the project queries share one instance.
        ''' </summary>
        Private ReadOnly Property Rest As clsREST_Werbeo
            Get
                If _Rest Is Nothing Then
                    _Rest = New clsREST_Werbeo(_App)
                End If
                Return _Rest
            End Get
        End Property

        ''' <summary>
        ''' Reads the portal ID from the combo's value. It is 0 when the list is empty or the value
        ''' isn't numeric, and also for the '- keine Auswahl -' entry, whose value is 0; a value of
        ''' "17" gives 17. Callers treat 0 as no portal chosen.
        ''' </summary>
        Public ReadOnly Property ID_Portal As Integer
            Get
                If (txtPortal.CountItems = 0) Then Return 0
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtPortal.Value) Then
                    Return CInt(txtPortal.Value)
                Else
                    Return 0
                End If
            End Get
        End Property
        ''' <summary>
        ''' Same rule as ID_Portal: 0 means no project, which includes both the '- keine
        ''' Einschränkung -' and '- keine Auswahl -' entries.
        ''' </summary>
        Public ReadOnly Property ID_Survey As Integer
            Get
                If (txtSurvey.CountItems = 0) Then Return 0
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtSurvey.Value) Then
                    Return CInt(txtSurvey.Value)
                Else
                    Return 0
                End If
            End Get
        End Property
        ''' <summary>
        ''' Empty unless a real portal is selected; otherwise the trimmed display text.
        ''' </summary>
        Public ReadOnly Property PortalName As String
            Get
                If (txtPortal.CountItems = 0) Then Return ""
                If ID_Portal = 0 Then Return ""
                Return txtPortal.DisplayText.Trim
            End Get
        End Property
        ''' <summary>
        ''' The display text can carry the ' (kein Import möglich)' suffix that RefreshSurveys
        ''' appends.
        ''' </summary>
        Public ReadOnly Property SurveyName As String
            Get
                If (txtSurvey.CountItems = 0) Then Return ""
                If ID_Survey = 0 Then Return ""
                Return txtSurvey.DisplayText.Trim
            End Get
        End Property
        ''' <summary>
        ''' Normalises the origin value through FormatGUID_Std; CheckCombo makes the combo hold
        ''' either a listed origin or the empty-GUID default.
        ''' </summary>
        Public ReadOnly Property GUID_Herkunft As String
            Get
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(txtHerkunft.Value))
            End Get
        End Property
        Public ReadOnly Property ChangedBeobachtungen As Boolean
            Get
                Return chkChangedBeobachtungen.Checked
            End Get
        End Property
        Public ReadOnly Property WriteDataToUserFields As Boolean
            Get
                Return chkWriteDataToUserFields.Checked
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
        ''' <summary>
        ''' Returned untrimmed, as entered.
        ''' </summary>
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
        ''' Nothing when the field text isn't recognised as a date, for example when it is empty;
        ''' otherwise the parsed date. EndDatum follows the same rule.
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

#End Region   ' Eigenschaften

#Region " Konstruktor "

        ''' <summary>
        ''' InitForm has to come after InitializeComponent because it fills the designer-created
        ''' controls, and after _App is set because it reads the settings through it.
        ''' </summary>
        Public Sub New(ByVal Application As clsApplication)

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            _App = Application
            InitForm()

        End Sub

#End Region   ' Konstruktor

#Region " Methoden "

        ''' <summary>
        ''' Restores the last saved choices; without an application context only the title and help
        ''' button are set. Flags are stored as "0"/"1", which CBool turns back into check states,
        ''' and the default "0" leaves a box unchecked. Portal and project are not restored here,
        ''' because their lists are filled from the portal later and the stored IDs are applied
        ''' then.
        ''' </summary>
        Private Sub InitForm()
            Me.Text = "Import aus dem Portal WerBeo"
            WizardControl.HilfeSichtbar = True
            If (_App Is Nothing) Then Return
            txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            ' Uses the protected variant of the settings getter, matching
            ' Save34uFormSettingGeschuetzt on the access page.
            txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)
            chkStoreLoginData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))

            chkOnlyArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyArten", "0"))
            chkOnlyProtectedArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyProtectedArten", "0"))
            chkOnlyCoords.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyWithCoords", "0"))
            chkChangedBeobachtungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", "0"))
            chkWriteDataToUserFields.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "WriteDataToUserFields", "0"))

            txtDatumStart.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", "")
            txtDatumEnde.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", "")
            ' The origin list has to be built before a stored value can be selected, so the value
            ' goes through CheckCombo.
            CheckCombo(txtHerkunft, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Herkunft", ""))
        End Sub

        ''' <summary>
        ''' Reloads the project list for the selected portal. It reselects the project saved in
        ''' settings if the portal still returns it, and otherwise selects the 0 entry.
        ''' </summary>
        Private Sub RefreshSurveys()
            ' Projekte neu abrufen
            Dim dicSurvey As New SortedList(Of String, clsREST_Werbeo_Survey)
            Dim ID_Survey As Integer
            Dim blnVorh As Boolean = False

            ' Me.ID_Portal is the property, whereas the local ID_Survey declared above shadows the
            ' property of the same name inside this method.
            dicSurvey = Rest.GetSurveys(Me.ID_Portal)
            ' With no projects returned, the list is reduced to the 0 entry, so ID_Survey reads 0
            ' and leaving the date page is refused.
            If (dicSurvey.Count = 0) Then
                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Projekte abrufbar", "Es können keine Projekte von der Plattform WerBeo abgerufen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                ' The projects of a previously chosen portal are removed, so none can be imported.
                txtSurvey.Clear()
                txtSurvey.AddItem("0", "- keine Auswahl -")
                txtSurvey.Value = "0"
                Return
            End If
            ' Previously saved project ID; it is selected only if one of the returned projects
            ' carries it.
            ID_Survey = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Survey", "0"))
            txtSurvey.Clear()

            ' Standard-Eintrag hinzufügen
            txtSurvey.AddItem("0", "- keine Einschränkung -")

            ' Keys are display names, so the SortedList yields projects in name order. Projects
            ' flagged IsMultiBaseCSSurvey stay in the list but get the suffix ' (kein Import
            ' möglich)'. WizardControl_BeforeNext looks for that suffix to block them, so both
            ' strings must change together.
            For Each Survey In dicSurvey
                If Not Survey.Value.IsMultiBaseCSSurvey Then
                    txtSurvey.AddItem(Survey.Value.id, Survey.Key)
                Else
                    txtSurvey.AddItem(Survey.Value.id, Survey.Key & " (kein Import möglich)")
                End If
                If (Survey.Value.id = ID_Survey) Then blnVorh = True
            Next
            If blnVorh Then
                txtSurvey.Value = ID_Survey.ToString
            Else
                txtSurvey.Value = "0"
            End If
        End Sub

        ''' <summary>
        ''' Fills the origin combo and selects sValue in it; any other control is ignored. An empty
        ''' value is replaced by the formatted empty GUID before anything else.
        ''' </summary>
        Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
            Dim sSpalte As New List(Of String)
            If (Control Is Me.txtHerkunft) Then
                If (sValue.Trim() = "") Then
                    Dim PortalDatasetsGUID As Guid = Guid.Empty
                    sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(PortalDatasetsGUID.ToString)
                End If
                ' The table is rebuilt when none exists yet or when the shared origin dataset
                ' changed since the Ticks stored on the control; otherwise only its values are
                ' cleared.
                If (Me.txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, Me.txtHerkunft.Ticks)) Then
                    sSpalte.Clear()
                    sSpalte.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                    With Me.txtHerkunft
                        .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                                      _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                                      sSpalte)
                    End With
                Else
                    With Me.txtHerkunft
                        _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
                    End With
                End If

                ' A value missing from the table is added first. If it is still missing after
                ' that, the empty GUID below is selected instead.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
                    With Me.txtHerkunft
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
                    End With
                End If

                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
                    Dim PortalDatasetsGUID As Guid = Guid.Empty
                    sValue = Standard.Components.clsGlobalFunctions.FormatGUID_Std(PortalDatasetsGUID.ToString)
                End If

                If Me.txtHerkunft.MustRefresh Then Me.txtHerkunft.Refresh()

                Me.txtHerkunft.Value = sValue
                ' Storing the dataset's current Ticks lets the next call skip the rebuild while
                ' the dataset is unchanged.
                Me.txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If
        End Sub

#End Region   ' Methoden

#Region " Event-Handler "

        ''' <summary>
        ''' Cancel and Finish both set DialogResult before closing, so the caller can tell an
        ''' aborted wizard from a completed one.
        ''' </summary>
        Private Sub WizardControl_Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Sub

        Private Sub WizardControl_Finish(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End Sub

        ''' <summary>
        ''' Runs before finishing; without a portal it warns and sets e.Cancel so the dialog stays
        ''' open. Otherwise it stores the choices that InitForm and the list refreshes read back
        ''' next time. Flags are saved as "1"/"0" to match the CBool reads in InitForm.
        ''' </summary>
        Private Sub WizardControl_BeforeFinish(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
            If ID_Portal = 0 Then
                _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", Microsoft.Samples.TaskDialogIcon.Warning, "Bitte geben Sie einen Beobachter für den Import an.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                e.Cancel = True
            Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Portal", ID_Portal)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Survey", ID_Survey)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Herkunft", GUID_Herkunft)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedBeobachtungen", IIf(ChangedBeobachtungen, "1", "0"))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyArten", IIf(OnlyArten, "1", "0"))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyProtectedArten", IIf(OnlyProtectedArten, "1", "0"))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyWithCoords", IIf(OnlyWithCoords, "1", "0"))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "WriteDataToUserFields", IIf(WriteDataToUserFields, "1", "0"))
            End If
        End Sub

        ''' <summary>
        ''' Validates the page being left and prepares the next one. The local ID_Portal holds the
        ''' saved portal ID and shadows the property, which is therefore addressed as Me.ID_Portal.
        ''' </summary>
        Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext
            Dim ID_Portal As Integer
            Dim dicPortal As New SortedList(Of String, Integer)
            Dim blnVorh As Boolean = False

            Select Case WizardControl.SelectedPage.Name
                ' Leaving the date page requires a portal, a project, and a project not marked as
                ' a MultiBaseCS project; only then are the raw date texts saved.
                Case Page_ImportDatum.Name
                    If Me.ID_Portal = 0 Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", Microsoft.Samples.TaskDialogIcon.Warning, "Bitte wählen Sie ein Portal für den Import aus.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        e.Cancel = True
                    ElseIf Me.ID_Survey = 0 Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", Microsoft.Samples.TaskDialogIcon.Warning, "Bitte wählen Sie ein Projekt für den Import aus.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        e.Cancel = True
                    ElseIf txtSurvey.DisplayText.Trim.ToLower.Contains("(kein Import möglich)".ToLower) Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Import nicht möglich", Microsoft.Samples.TaskDialogIcon.Warning, "Sie können aus diesem Projekt keine Daten nach MultiBaseCS importieren." & vbNewLine & vbNewLine &
                                            "Für einen Import können nur Projekte verwendet werden, die keine Daten aus MultiBaseCS enthalten.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        e.Cancel = True
                    Else
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", txtDatumStart.Value)
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumEnde", txtDatumEnde.Value)
                    End If

                Case Page_Zugangsdaten.Name
                    ' The access page first checks that neither field is blank, then asks the
                    ' portal through CheckLoginData; an empty result counts as a failed login.
                    If (txtBenutzername.Value.Trim = "") Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", Microsoft.Samples.TaskDialogIcon.Warning, "Bitte geben Sie Ihre E-Mail-Adresse für das Portal WerBeo an.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        e.Cancel = True
                        Return
                    End If
                    If (txtPassword.Value.Trim = "") Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", Microsoft.Samples.TaskDialogIcon.Warning, "Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        e.Cancel = True
                        Return
                    End If
                    If (Rest.CheckLoginData(txtBenutzername.Value, Password) = "") Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", Microsoft.Samples.TaskDialogIcon.Warning, "Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        e.Cancel = True
                        Return
                    End If
                    ' Login data are stored only when the user opted in. Otherwise both entries
                    ' are overwritten with empty strings, so earlier stored credentials don't
                    ' remain.
                    If (chkStoreLoginData.Checked) Then
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                        _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                    Else
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                        _App.NetObjects.Registry.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
                    End If
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", IIf(chkStoreLoginData.Checked, "1", "0"))

                    ' Portale abrufen
                    dicPortal = Me.Rest.GetPortals()

                    ' Without portals nothing could be chosen on the next page, so moving on is
                    ' refused.
                    If dicPortal.Count = 0 Then
                        _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Keine Portal-Informationen", Microsoft.Samples.TaskDialogIcon.Warning, "Es können keine Portal-Informationen von der Plattform WerBeo abgerufen werden.", Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        e.Cancel = True
                        Return
                    End If

                    ' Portal heraussuchen
                    ID_Portal = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Portal", "0"))
                    ' The list is rebuilt with a 0 entry first, so ID_Portal reads 0 until a real
                    ' portal is picked. Portals come in name order because their names are
                    ' SortedList keys, and the saved ID is selected only if a returned portal has
                    ' it.
                    txtPortal.Clear()

                    ' Standard-Eintrag hinzufügen
                    txtPortal.AddItem(0, "- keine Auswahl -")

                    For Each RW_Portal In dicPortal
                        txtPortal.AddItem(RW_Portal.Value, RW_Portal.Key)
                        If (RW_Portal.Value = ID_Portal) Then blnVorh = True
                    Next
                    If blnVorh Then
                        txtPortal.Value = CStr(ID_Portal)
                    Else
                        txtPortal.Value = CStr(0)
                    End If

            End Select
        End Sub

        ''' <summary>
        ''' Opens the WerBeo import help topic; does nothing without an application context.
        ''' </summary>
        Private Sub WizardControl_Help(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Help
            If (_App Is Nothing) Then Return
            _App.System.ShowHelp(clsEnums.eHelpContext.Import_WerBeo, "")
        End Sub

        ''' <summary>
        ''' Keeps the project list in step with the portal. With no portal the list holds only the 0
        ''' entry and is locked, so ID_Survey stays 0; with a portal it is unlocked and reloaded
        ''' through RefreshSurveys.
        ''' </summary>
        Private Sub txtPortal_ValueChanged(ByVal Sender As Object) Handles txtPortal.ValueChanged
            If (ID_Portal = 0) Then
                txtSurvey.Clear()
                txtSurvey.AddItem("0", "- keine Auswahl -")
                txtSurvey.Value = "0"
                txtSurvey.IsReadOnly = True
            Else
                txtSurvey.IsReadOnly = False
                RefreshSurveys()
            End If
        End Sub

#End Region   ' Event-Handler

    End Class

End Namespace
