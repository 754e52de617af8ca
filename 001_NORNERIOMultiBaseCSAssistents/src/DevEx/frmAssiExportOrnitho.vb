' Wizard dialog that collects the settings for exporting observations to ornitho.de and returns
' them through read-only properties once it closes with OK. The constructor calls InitForm, which
' titles the pages and restores the e-mail, password, store-login choice, start date and observer
' from the registry. BeforeNext checks each page as the user leaves it, including a live login
' test. BeforeFinish checks the observer and writes the settings back before Finish sets
' DialogResult.OK. The controls hold all the state, so the caller must read the properties after
' the dialog returns.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Controls.Stud
Imports System.Text
Imports DevExpress.XtraWizard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraLayout
Imports Microsoft.Samples

Namespace DevEx
Public Class frmAssiExportOrnitho
    ''' <summary>
    ''' Registry section under which every setting of this wizard is read and saved; the import
    ''' wizard's section is only read, as a fallback for the credentials.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportOrnitho"
    ''' <summary>
    ''' Set once in the constructor. InitForm returns early when it is Nothing, but the event
    ''' handlers use it without a check.
    ''' </summary>
    Private _App As clsApplication

#Region "öffentliche Eigenschaften des Assistenten"

    ''' <summary>
    ''' Reads and writes the plain Text of the rich-text control, so setting it replaces the RTF
    ''' notice that InitForm writes through RtfText.
    ''' </summary>
    Public Property Description As String
        Get
            Return txtDescription.Text
        End Get
        Set(value As String)
            txtDescription.Text = value
        End Set
    End Property

    Public ReadOnly Property EMailAdresse() As String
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
    ''' NZ turns a missing value into "" so callers always get a string. The setter writes the value
    ''' directly, without the list preparation that CheckCombo does.
    ''' </summary>
    Public Property GUID_Beobachter As String
        Get
            Return NZ(txtBeobachter.Value, "").ToString
        End Get
        Set(value As String)
            txtBeobachter.Value = value
        End Set
    End Property

    ''' <summary>
    ''' True only for the second option (index 1). InitForm preselects index 0, the new-records-only
    ''' choice.
    ''' </summary>
    Public ReadOnly Property ChangedBeobachtungen As Boolean
        Get
            Return rgDatensaetze.SelectedIndex = 1
        End Get
    End Property

    ''' <summary>
    ''' Returns only the date part. When HatDatum fails, the getter falls through and yields
    ''' Nothing, which BeforeNext uses to detect a missing date.
    ''' </summary>
    Public ReadOnly Property DatumStart As Date?
        Get
            If HatDatum(txtDatumStart) Then Return txtDatumStart.DateTime.Date
        End Get
    End Property
    Public ReadOnly Property DatumEnde As Date?
        Get
            If HatDatum(txtDatumEnde) Then Return txtDatumEnde.DateTime.Date
        End Get
    End Property

    ''' <summary>
    ''' Index 1 maps to Database; any other index, including 0 or no selection (-1), gives
    ''' ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus() As clsEnums.eDataSourceMode
        Get
            Return If(rgDatenquelle.SelectedIndex = 1, clsEnums.eDataSourceMode.Database, clsEnums.eDataSourceMode.ActiveFilter)
        End Get
    End Property

#End Region


#Region "Konstruktor"

    Public Sub New(Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        InitForm()
    End Sub

#End Region

#Region "Allgemein"

    ''' <summary>
    ''' An editor counts as holding a date only when EditValue is set and DateTime is not
    ''' Date.MinValue, so a cleared editor and one holding the minimum date both count as empty.
    ''' </summary>
    Private Shared Function HatDatum(oFeld As DateEdit) As Boolean
        If oFeld Is Nothing Then Return False

        Return oFeld.EditValue IsNot Nothing AndAlso oFeld.DateTime <> Date.MinValue
    End Function

    Private Sub InitForm()
        Dim sbMessage As New StringBuilder

        If _App Is Nothing Then Return

        Me.Text = "Export in das Portal ornitho.de"

        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.MultiBaseCS))

        With Page_Datenquelle
            .DescriptionText = "Legen Sie fest, welche Beobachtungen exportiert werden."
            .Text = "Datenquelle festlegen"
        End With

        With Page_Login
            .DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal ornitho.de an."
            .Text = "Zugangsdaten"
        End With

        With Page_Filter_Aenderungsdatum
            .DescriptionText = "Grenzen Sie Ihre Beobachtungen für den Export zeitlich ein."
            .Text = "Änderungsdatum"
        End With

        With Page_Filter_Beobachter
            .DescriptionText = "Wählen Sie Ihre eigenen Beobachtungen aus."
            .Text = "Beobachter"
        End With

        With Page_NeuOderGeaenderte
            .DescriptionText = "Legen Sie fest, welche Datensätze exportiert werden sollen."
            .Text = "Neue und geänderte Datensätze"
        End With

        With Page_Finish
            .DescriptionText = "Beachten Sie diese Hinweise für den Export."
            .Text = "Hinweise"
        End With

        '---

        With _App.NetObjects.Registry
            ' Credentials are read first from this wizard's own section; the password goes through
            ' the protected getter.
            txtBenutzername.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
            txtPassword.Value = .Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)

            ' vorhandene Zugangsdaten laden
            If txtBenutzername.Value.Trim = "" And txtPassword.Value.Trim = "" Then
                ' Only when both values are blank after trimming are the credentials taken from
                ' the import wizard's section, so a user who logged in there need not type them
                ' again. If either value is set, neither is replaced.
                txtBenutzername.Value = .Get34uFormSetting(_App.Version.AppTitle,
                                                           "Assistents.frmAssiImportOrnitho",
                                                   "eMail", "")
                txtPassword.Value = .Get34uFormSettingGeschuetzt(_App.Version.AppTitle,
                                                                 "Assistents.frmAssiImportOrnitho",
                                       "Password", "", Nothing)
            End If

            cboStoreLoginData.AddItem("0", "Nein", "", Nothing)
            cboStoreLoginData.AddItem("1", "Ja", "", Nothing)
            ' The stored "0"/"1" passes through CBool to pick the item; when nothing is stored,
            ' the default "0" selects "Nein".
            cboStoreLoginData.Value = If(CBool(.Get34uFormSetting(_App.Version.AppTitle,
                                                                  cRegistryName,
                                                          "StoreLoginData", "0")), "1", "0")
            ' Datumsgrenzen
            Dim aenderungsdatum As String = .Get34uFormSetting(_App.Version.AppTitle,
                                                               cRegistryName,
                                                   "DatumStart", "")
            Dim datumGelesen As Date
            ' Reads back the "dd.MM.yyyy" text that BeforeFinish saves, e.g. "01.04.2024" becomes
            ' 1 April 2024. Anything else, including the empty default, leaves the start empty,
            ' and the date page then blocks until one is entered.
            If Date.TryParseExact(aenderungsdatum, "dd.MM.yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, datumGelesen) Then
                txtDatumStart.EditValue = datumGelesen
            Else
                txtDatumStart.EditValue = Nothing
            End If
            ' The end date is never read from the registry, unlike the start date.
            txtDatumEnde.EditValue = Now.Date  ' immer heutiges Datum

            ' Beobachter
            CheckCombo(
                txtBeobachter,
                .Get34uFormSetting(_App.Version.AppTitle,
                                   cRegistryName,
                                   "GUID_Beobachter", "")
                      )
        End With
        rgDatensaetze.SelectedIndex = 0     ' nur neue

        ' The "{\rtf1\ansi" group opened here is closed by the final brace of the last fragment,
        ' so the fragments must stay in this order and keep their braces balanced. \b and \b0 make
        ' the first two paragraphs bold. The last fragment embeds a HYPERLINK field, whose clicks
        ' txtDescription_HyperlinkClick handles.
        sbMessage.Append("{\rtf1\ansi\b Mit dem Klick auf »Fertigstellen« bestätigen Sie, dass Sie Urheber der zu exportierenden Daten sind bzw. das Recht besitzen diese Daten zum Portal ornitho.de zu exportieren.")
        sbMessage.Append(vbVerticalTab)
        sbMessage.Append(vbVerticalTab)
        sbMessage.Append("Bitte beachten Sie, dass auch für die hochgeladenen Beobachtungen die " & vbVerticalTab & "»Regeln von Ornitho.de« gelten! \b0 ")
        sbMessage.Append(vbVerticalTab)
        sbMessage.Append(vbVerticalTab)
        sbMessage.Append("Aufgrund der deutlich geringeren Zahl der ornitho.de-Eingabefelder und dort enthaltener Referenzen ist es nicht möglich, alle Inhalte nach ornitho.de zu überführen. Insbesondere in den Feldern »Einheit« »Alter« »Verhalten« und »Nachweistyp« werden nur ausgewählte Referenzen übernommen. Unsichere und falsche Beobachtungen (Feld »Qualität«) sowie Beobachtungen mit groben Raster-Toleranzen sind vom Upload ausgeschlossen.")
        sbMessage.Append(vbVerticalTab)
        sbMessage.Append(vbVerticalTab)
        sbMessage.Append("Weiterführende Informationen finden Sie in der {\field{\*\fldinst HYPERLINK ""https://hilfe.example""}{\fldrslt{\ul\cf1MultiBaseCS Online-Hilfe}}} oder auf der Internetseite des LfULG.}")

        Me.txtDescription.RtfText = sbMessage.ToString
    End Sub

    ''' <summary>
    ''' Prepares the observer list and selects sValue in it; for any other control it does nothing.
    ''' InitForm calls it with the saved observer.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim liDefault As New List(Of String)

        If Control Is txtBeobachter Then
            ' A blank value becomes the empty GUID in standard format, so the later lookups always
            ' work with a formatted GUID.
            If sValue.Trim = "" Then
                Dim emptyGuid As Guid = Guid.Empty
                sValue = FormatGUID_Std(emptyGuid.ToString)
            End If

            ' The list is rebuilt when it has no table yet, or when the shared dataset reports a
            ' change since the Ticks stored at the end of the last call. Otherwise the existing
            ' table is reused after ClearValues.
            If txtBeobachter.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBeobachter.Ticks) Then
                liDefault.Clear()
                liDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                With txtBeobachter
                    .Type = FilterTextBox.eType.Liste
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(
                        _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.None, "", ""),
                        _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                    liDefault)
                End With
            Else
                With txtBeobachter
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                End With
            End If

            ' A saved observer that is missing from the list is added so it can still be shown.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                With txtBeobachter
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                End With
            End If

            ' If the value is still absent after AddValue, the empty GUID is selected instead.
            ' BeforeNext and BeforeFinish test for it with GUID_Empty.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                Dim emptyGuid As Guid = Guid.Empty
                sValue = FormatGUID_Std(emptyGuid.ToString)
            End If

            With txtBeobachter
                If .MustRefresh Then .Refresh()
                .Value = sValue
                ' Stores the dataset's Ticks so that the IsUpdated test in the next call can tell
                ' whether the list must be rebuilt.
                .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End With
        End If
    End Sub

#End Region

#Region "Benutzeraktivitäten"

    ''' <summary>
    ''' Änderungen in der Datensatzauswahl verwerfen und Fenster schließen
    ''' </summary>
    ''' <param name="sender">Objekt, dessen Ereignis aufgerufen wurde.</param>
    ''' <param name="e">Ereignisparameter.</param>
    Private Sub WizardControl_Cancel(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        ' Cancel closes the dialog without saving any settings to the registry.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Datensatzauswahl bestätigen und Fenster schließen
    ''' </summary>
    ''' <param name="sender">Objekt, dessen Ereignis aufgerufen wurde.</param>
    ''' <param name="e">Ereignisparameter.</param>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' Raised only after BeforeFinish has not cancelled, so the settings are already saved when
        ' the caller sees OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs before Finish. Setting e.Cancel keeps the wizard open and skips every save below.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(ByVal sender As System.Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        'Wizard wird jetzt geschlossen
        ' letzte Konstellation speichern

        If GUID_Empty(GUID_Beobachter) Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                "Kein Beobachter ausgewählt",
                "Bitte wählen Sie einen Beobachter für den Export zum Portal ornitho.de aus.",
                _App.Version.AppTitle,
                MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Exit Sub
        End If

        With _App.NetObjects.Registry
            ' When the user declines storage, the saved credentials are overwritten with empty
            ' strings rather than left as they were. Only this wizard's section is touched; the
            ' import section keeps its values.
            If cboStoreLoginData.Value = "1" Then
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                .Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
            Else
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                .Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
            End If

            ' Nothing is saved when there is no end date, so the previously stored start date
            ' stays.
            If DatumEnde.HasValue Then
                Dim datumRegistry As Date = DatumEnde.Value
                ' The next start date is the day after this end date. Since both dates count as
                ' included, an export ending 31.03.2024 stores 01.04.2024 as the next start, so
                ' the next run neither repeats nor skips a day. An end date of today or later is
                ' kept as the next start, because records may still change later that day.
                If datumRegistry < Date.Today Then datumRegistry = DateAdd(DateInterval.Day, 1, datumRegistry)
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumStart", datumRegistry.ToString("dd.MM.yyyy"))
            End If

            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", cboStoreLoginData.Value)
            ' Saved for the next InitForm, which passes the observer back through CheckCombo.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GUID_Beobachter", GUID_Beobachter)
        End With

    End Sub

    ''' <summary>
    ''' Sprung zum nächsten Schritt eines nicht-fertigen Assistenten
    ''' </summary>
    ''' <param name="sender">Objekt, dessen Ereignis aufgerufen wurde.</param>
    ''' <param name="e">Ereignisparameter.</param>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        ' Checks the page being left. Setting e.Cancel keeps the user on that page. The
        ' data-source, new-or-changed and finish pages are not listed and pass unchecked.
        Dim sMsg As String = ""
        Dim sSelected As String = ""
        Dim oREST_Ornitho As clsREST_Ornitho

        sSelected = WizardControl.SelectedPage.Name
        Select Case sSelected

            Case Page_Login.Name
                ' Login prüfen
                If txtBenutzername.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                        "Keine E-Mail-Adresse angegeben",
                        "Bitte geben Sie Ihre E-Mail-Adresse für das Portal ornitho.de an.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If
                If txtPassword.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                        "Kein Kennwort angegeben",
                        "Bitte geben Sie Ihr Kennwort für das Portal ornitho.de an.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                ' A live check against the portal. Only a return of -1 counts as failure, and sMsg
                ' is shown as the message; any other result lets the user move on.
                oREST_Ornitho = New clsREST_Ornitho(_App)
                If oREST_Ornitho.CheckLoginData(EMailAdresse, Password, sMsg) = -1 Then
                    ShowTaskDialog(Me,
                                   "MultiBaseCS", sMsg,
                                TaskDialogIcon.Warning, "Bitte geben Sie gültige Zugangsdaten für das Portal ornitho.de an.",
                                TaskDialogCommonButtons.Ok, "",
                                210, "", TaskDialogIcon.Information)
                    e.Cancel = True

                Else

                End If


            Case Page_Filter_Aenderungsdatum.Name
                ' Datumsbereich überprüfen
                If DatumStart Is Nothing Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                        "Kein Startdatum angegeben",
                        "Bitte geben Sie ein Startdatum für den Export an.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                If DatumEnde Is Nothing Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                        "Kein Enddatum angegeben",
                        "Bitte geben Sie ein Enddatum für den Export an.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                ' Compares whole dates, so an equal start and end pass; e.g. 01.04.2024 to
                ' 01.04.2024 exports a single day.
                If DatumStart.Value > DatumEnde.Value Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                        "Enddatum vor Startdatum",
                        "Das Enddatum für Ihren Export darf nicht zeitlich vor dem Startdatum liegen.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                End If

            Case Page_Filter_Beobachter.Name
                ' Beobachter prüfen
                If GUID_Empty(NZ(txtBeobachter.Value, "").ToString) Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                        "Keine Beobachtungen ausgewählt",
                        "Bitte wählen Sie Ihre Beobachtungen für den Export aus.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                End If
        End Select
    End Sub

    Private Sub txtDescription_HyperlinkClick(sender As Object, e As DevExpress.XtraRichEdit.HyperlinkClickEventArgs) Handles txtDescription.HyperlinkClick
        ' Clicks without a hyperlink or with a blank target are ignored and left unhandled.
        If e.Hyperlink Is Nothing Then Exit Sub

        If e.Hyperlink.NavigateUri.Trim = "" Then Exit Sub

        clsProzess.Oeffnen(e.Hyperlink.NavigateUri)

        ' Marking the event handled stops the control from processing the click a second time
        ' after clsProzess.Oeffnen has opened the target.
        e.Handled = True
    End Sub
#End Region

End Class
End Namespace
