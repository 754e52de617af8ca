' A wizard dialog that prepares an export of observation records to the WerBeo portal. The user
' picks a data source, logs in, chooses a portal and a survey, and then checks how each local
' species maps to a portal taxon. BeforeNext drives the page sequence: the login page obtains the
' SessionToken and portal list that later REST calls depend on, and the options page saves the
' user's choices and builds the species mapping. Mappings live in a per-portal settings section,
' keyed by local species ID with the portal taxon ID as value. RefreshMappingArten, the
' double-click search, the XML import and export, and the ArtMapping property all read or write
' that one store, while the grid only displays names. The public read-only properties expose the
' choices made in the wizard.
#Region "Imports"
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports System.IO
Imports System.ComponentModel
Imports System.Text
Imports System.Xml
Imports System.Security.Cryptography
#End Region 'Imports

Public Class frmAssiExportWerbeo
#Region "Properties"
    ''' <summary>
    ''' Settings section that holds the user's login data, option flags, the last chosen portal and
    ''' survey, and the last XML file paths. Species mappings are kept in a separate section per
    ''' portal.
    ''' </summary>
    Const cRegistryName = "Assistents.frmAssiExportWerbeo"
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Data source of DataGrid_ArtMapping. RefreshMappingArten disposes it and rebuilds it from
    ''' scratch, so rows added elsewhere do not survive a refresh.
    ''' </summary>
    Private _DataTable_ArtMapping As DataTable = Nothing
    Private _DataTable_ArtSearch As DataTable = Nothing
    ''' <summary>
    ''' Created on first use through the Rest property, so the form's REST calls share one client
    ''' instance.
    ''' </summary>
    Private _Rest As clsREST_Werbeo = Nothing
    ''' <summary>
    ''' Empty until the login page succeeds. The mapping lookups and the species search dialog pass
    ''' it to the portal.
    ''' </summary>
    Private Property SessionToken As String = ""
    ''' <summary>
    ''' Record GUIDs used by GetArten when the data source is not the whole database. It must be
    ''' assigned before the options page is left in that mode.
    ''' </summary>
    Public Property GUID_Daten_Filter As List(Of String)

#End Region 'Properties

#Region "Public Properties"
    Public ReadOnly Property UseNoRealObservers As Boolean
        Get
            Return chkUseNoRealObservers.Checked
        End Get
    End Property

    ''' <summary>
    ''' Builds the mapping from the saved settings, not from the grid text: each grid row supplies
    ''' only the species ID. A missing or non-numeric saved taxon ID becomes 0. For example, a
    ''' species with no saved entry yields (ID, 0), which BeforeFinish treats as unmapped.
    ''' </summary>
    Public ReadOnly Property ArtMapping As Dictionary(Of Integer, Integer)
        Get
            Dim Dict As New Dictionary(Of Integer, Integer)
            Dim i As Integer
            Dim strTaxonID As String = ""

            For Each rowGrid As DataGridViewRow In DataGrid_ArtMapping.Rows
                i = nz(rowGrid.Cells("ID_Art").Value, 0)

                ' Rows with a species ID of 0 are skipped and never reach the dictionary.
                If i = 0 Then Continue For
                strTaxonID = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiExportWerbeo_ArtMapping_" & ID_Portal, CStr(i), "").Trim
                If IsNumber(strTaxonID.Trim) Then
                    Dict.Add(i, CType(strTaxonID.Trim, Integer))
                Else
                    Dict.Add(i, 0)
                End If
            Next

            Return Dict
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates the REST client from the current application object on first access.
    ''' </summary>
    Private ReadOnly Property Rest As clsREST_Werbeo
        Get
            If _Rest Is Nothing Then _Rest = New clsREST_Werbeo(_App)

            Return _Rest
        End Get
    End Property

    ''' <summary>
    ''' The "- keine Auswahl -" entry carries the value 0, so 0 means no portal chosen as well as an
    ''' empty or non-numeric list value. Callers test for 0 rather than for an empty string.
    ''' </summary>
    Public ReadOnly Property ID_Portal As Integer
        Get
            If txtPortal.CountItems = 0 Then Return 0
            If Not IsNumber(txtPortal.Value) Then Return 0

            Return CInt(txtPortal.Value)
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as ID_Portal: 0 stands for no usable survey selection.
    ''' </summary>
    Public ReadOnly Property ID_Survey As Integer
        Get
            If txtSurvey.CountItems = 0 Then Return 0
            If Not IsNumber(txtSurvey.Value) Then Return 0

            Return CInt(txtSurvey.Value)
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string whenever ID_Portal reports no selection, so the placeholder text is
    ''' never returned as a name.
    ''' </summary>
    Public ReadOnly Property PortalName As String
        Get
            If txtPortal.CountItems = 0 Then Return ""
            If ID_Portal = 0 Then Return ""

            Return txtPortal.DisplayText.Trim
        End Get
    End Property

    Public ReadOnly Property SurveyName As String
        Get
            If txtSurvey.CountItems = 0 Then Return ""
            If ID_Survey = 0 Then Return ""

            Return txtSurvey.DisplayText.Trim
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

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Any state other than optDataBase being checked counts as the active-filter source, which
    ''' makes GetArten read GUID_Daten_Filter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            If optDataBase.Checked = True Then
                Return clsEnums.eDataSourceMode.DataBase
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The application object must be supplied before InitForm runs, because InitForm loads button
    ''' and picture images through it.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _App = Application

        Call InitForm()
    End Sub

    ''' <summary>
    ''' Sets the German captions, page titles and help flags, and configures the mapping grid as
    ''' read-only with single full-row selection. Mapping changes therefore go through the
    ''' double-click search, not through in-place editing.
    ''' </summary>
    Private Sub InitForm()
        Me.Text = "Export-Assistent WerBeo"

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
            .HelpButton.Text = "&Hilfe"
            .HelpButton.Visible = True
            ' The wizard's own help button stays disabled. Help is reached through the page help
            ' and the form's title-bar help button instead.
            .HelpButton.Enabled = False
        End With

        txtBenutzername.Label = "E-Mail-Adresse"
        txtPassword.Label = "Kennwort"

        With Page_Datenquelle
            .Description = "Legen Sie die Datenquelle für den Export fest."
            .Title = "Export zum Portal WerBeo"
        End With

        With Page_Login
            .Description = "Geben Sie Ihre Zugangsdaten zum Portal WerBeo an."
            .Title = "Export zum Portal WerBeo"
        End With

        With Page_Options
            .Description = "Legen Sie weitere Exportoptionen fest."
            .Title = "Export zum Portal WerBeo"
        End With

        With Page_MappingArten
            .Description = "Prüfen Sie das Artmapping. Korrigieren Sie es bei Bedarf."
            .Title = "Export zum Portal WerBeo"
        End With

        ' Hilfetexte einschalten
        Page_Datenquelle.HelpVisible = True
        Page_Login.HelpVisible = True
        Page_MappingArten.HelpVisible = True
        Page_Options.HelpVisible = True

        Page_Datenquelle.HelpEnabled = True
        Page_Login.HelpEnabled = True
        Page_MappingArten.HelpEnabled = True
        Page_Options.HelpEnabled = True

        cmdArtMappingExport.Image = Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.XML_Datei)
        cmdArtMappingImport.Image = Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.XML_Import)
        cmdArtMappingRefresh.Image = Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Refresh)

        cmdArtMappingExport.ToolTipTitle = "Artenzuordnung als XML-Datei exportieren"
        cmdArtMappingImport.ToolTipTitle = "Artenzuordnung aus XML-Datei importieren"
        cmdArtMappingRefresh.ToolTipTitle = "Artenzuordnung zurücksetzen und neu prüfen"

        With DataGrid_ArtMapping
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ReadOnly = True
            .RowTemplate.Height = 26
        End With

        With PictureBox
            .Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.AssistentExport)
            .BorderStyle = BorderStyle.None
            .SizeMode = PictureBoxSizeMode.CenterImage
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Closing with Cancel or OK sets DialogResult first, so the caller can tell how the wizard
    ''' ended.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Restores the stored login data and option flags. The stored flags are "0" or "1" strings,
    ''' which CBool turns into False or True.
    ''' </summary>
    Private Sub frmAssiExportWerbeo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
        End With

        ' Without an application object there are no settings to read, so the saved values are not
        ' loaded.
        If _App Is Nothing Then Exit Sub

        ' Persönliche Einstellungen des Users auslesen
        txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
        ' The stored password is passed through UnprotectPassword. An empty stored value yields an
        ' empty field.
        txtPassword.Value = UnprotectPassword(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", ""))
        chkStoreLoginData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0"))
        chkUseNoRealObservers.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseNoRealObservers", "0"))

        With PictureBox
            .Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.AssistentExport)
            .BorderStyle = BorderStyle.None
            .SizeMode = PictureBoxSizeMode.CenterImage
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Runs before the wizard finishes and can veto it via e.Cancel. It asks the user only once, at
    ''' the first species whose mapping is 0, whatever the answer.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish


        For Each Art In ArtMapping
            If Art.Value = 0 Then
                ' Any answer other than Yes keeps the wizard open so the user can complete the
                ' mapping.
                If _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Artenzuordnung", 65535, "In Ihrer Artenzuordnung sind Arten vorhanden, für die keine Zuordnung zum Portal WerBeo festgelegt wurde." & ControlChars.NewLine & ControlChars.NewLine & "Möchten Sie den Export ohne diese Artenzuordnung vornehmen?", 6, "", 250, "", 65533) <> NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
                    e.Cancel = True
                End If
                ' Leaving the loop after the first unmapped species avoids asking the same
                ' question again for every further gap.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Validates and prepares data for the page being left. Setting e.Cancel keeps the user on the
    ''' current page, and each failing check exits immediately so later steps do not run with bad
    ''' input.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim Portals As New SortedList(Of String, Integer)
        Dim iPortal As Integer
        Dim iSelected As Integer = 0

        Select Case WizardControl.SelectedPage.Name
            Case Page_Login.Name
                ' Prüfen, ob Zugangsdaten vollständig angegeben worden sind und stimmen
                If txtBenutzername.Value.Trim = "" Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "E-Mail-Adresse fehlt", 65535, "Bitte geben Sie Ihre E-Mail-Adresse für das Portal WerBeo an.", 1, "", 200, "", 65533)
                    e.Cancel = True

                    Exit Sub
                End If

                If txtPassword.Value.Trim = "" Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Kennwort fehlt", 65535, "Bitte geben Sie Ihr Kennwort für das Portal WerBeo an.", 1, "", 200, "", 65533)
                    e.Cancel = True

                    Exit Sub
                End If

                ' A live login check: an empty token means the service rejected the credentials.
                ' The token is kept for later portal and taxon calls in this dialog.
                SessionToken = Rest.CheckLoginData(txtBenutzername.Value, Me.Password)
                If SessionToken = "" Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Keine gültigen Zugangsdaten", 65535, "Bitte geben Sie gültige Zugangsdaten für das Portal WerBeo an.", 1, "", 200, "", 65533)
                    e.Cancel = True

                    Exit Sub
                End If

                ' Persönliche Einstellungen des Users speichern
                If chkStoreLoginData.Checked = True Then
                    ' When storing is enabled, the password is saved only in encrypted form
                    ' through ProtectPassword.
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", ProtectPassword(txtPassword.Value))
                Else
                    ' Clearing both values when storing is switched off also removes credentials
                    ' saved in an earlier session.
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Password", "")
                End If
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", CStr(IIf(chkStoreLoginData.Checked, "1", "0")))

                ' Liste der Portale einlesen
                Portals = Rest.GetPortals
                ' Without portals there is nothing to select on the next page, so the user stays
                ' on the login page.
                If Portals.Count = 0 Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Keine Portal-Informationen", 65535, "Es können keine Portal-Informationen von der Plattform WerBeo abgerufen werden.", 1, "", 200, "", 65533)
                    e.Cancel = True

                    Exit Sub
                End If

                ' persönliche Einstellungen laden
                iPortal = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Portal", "0"))

                ' Portal-Liste abarbeiten
                txtPortal.Clear()
                txtPortal.AddItem(0, "- keine Auswahl -", "", Nothing)
                For Each p As KeyValuePair(Of String, Integer) In Portals
                    txtPortal.AddItem(p.Value, p.Key, "", Nothing)
                    ' Records that the saved portal ID is still offered by the service. Only then
                    ' is it preselected; otherwise the placeholder 0 is chosen.
                    If p.Value = iPortal Then iSelected = True ' markieren
                Next

                If iSelected Then
                    txtPortal.Value = CStr(iPortal)
                Else
                    txtPortal.Value = CStr(0)
                End If

            ' Checks portal and survey before the mapping page is built, because the mapping
            ' lookups need a valid portal ID.
            Case Page_Options.Name
                If ID_Portal = 0 Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", 65535, "Bitte wählen Sie ein Portal für den Export aus.", 1, "", 200, "", 65533)
                    e.Cancel = True

                    Exit Sub
                End If

                If ID_Survey = 0 Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Fehlende Angabe", 65535, "Bitte wählen Sie ein Projekt für den Export aus.", 1, "", 200, "", 65533)
                    e.Cancel = True

                    Exit Sub
                End If

                ' The marker checked here is the suffix that RefreshSurveys appends to surveys not
                ' flagged as MultiBaseCS surveys. The comparison is case-insensitive, so such
                ' surveys cannot be used as an export target.
                If txtSurvey.DisplayText.Trim.ToLower.Contains("(kein Export möglich)".ToLower) Then
                    _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Export nicht möglich", 65535, "Sie können dieses Projekt nicht für einen Export von Beobachtungen aus MultiBaseCS verwenden." & ControlChars.NewLine & ControlChars.NewLine & "Bitte wählen Sie ein anderes Projekt für den Export aus oder legen Sie ein neues Projekt an.", 1, "", 250, "", 65533)
                    e.Cancel = True

                    Exit Sub
                End If

                ' persönliche Einstellungen aktualisieren
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseNoRealObservers", CStr(IIf(chkUseNoRealObservers.Checked, "1", "0")))
                ' The portal and survey IDs saved here are what the login page and RefreshSurveys
                ' preselect next time.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Portal", CStr(ID_Portal))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Survey", CStr(ID_Survey))

                ' Das Artmapping aktualisieren
                Call RefreshMappingArten(False)

        End Select
    End Sub

    ''' <summary>
    ''' Encrypts with the Windows data protection API for the current user and returns Base64 text
    ''' for storage. Only the same Windows user can decrypt it, and an empty input stays empty.
    ''' </summary>
    Private Shared Function ProtectPassword(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return ""

        Dim bytes As Byte() = Encoding.UTF8.GetBytes(Value)
        Return Convert.ToBase64String(ProtectedData.Protect(bytes, Nothing, DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' Reverses ProtectPassword. A stored value that is not valid Base64, or that cannot be
    ''' decrypted for the current user, is returned unchanged instead of raising an error.
    ''' </summary>
    Private Shared Function UnprotectPassword(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return ""

        Try
            Dim bytes As Byte() = Convert.FromBase64String(Value)
            Return Encoding.UTF8.GetString(ProtectedData.Unprotect(bytes, Nothing, DataProtectionScope.CurrentUser))
        Catch ex As FormatException
            Return Value
        Catch ex As CryptographicException
            Return Value
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the mapping table for every species in the chosen data. With ForceGetTaxonID False,
    ''' a saved numeric taxon ID is used and only its name is fetched; otherwise the portal is
    ''' searched by scientific name. With True, each saved mapping is deleted first, so every
    ''' species is looked up again.
    ''' </summary>
    Private Sub RefreshMappingArten(ForceGetTaxonID As Boolean)
        Dim iRow As DataRow
        Dim strResult As String = ""
        Dim i As Integer = 0
        Dim strArtName As String = ""


        ' DataTable für das Artmapping initialisieren
        _DataTable_ArtMapping?.Dispose()
        _DataTable_ArtMapping = Nothing
        _DataTable_ArtMapping = New DataTable
        _DataTable_ArtMapping.Columns.Add("ID_Art", Type.GetType("System.Int32"))
        _DataTable_ArtMapping.Columns.Add("Art_MultiBaseCS", Type.GetType("System.String"))
        _DataTable_ArtMapping.Columns.Add("Art_Werbeo", Type.GetType("System.String"))

        ' Art-IDs ermitteln
        Dim Arten = GetArten()

        ' The progress bar counts every species returned by GetArten, including the ones skipped
        ' below, because PerformStep runs before the skip checks.
        Dim fProgress As New frmProgress(False)
        With fProgress
            .MinValue = 0
            .MaxValue = Arten.Count
            .Increment = 1
            .Value = 0
            .AllowCancel = True
            .InfoText = "Artenzuordnung wird ermittelt... Bitte warten..."

            .Show(Me.Application.System.MainWindow)
        End With

        For Each Art In Arten
            fProgress.PerformStep()
            ' DoEvents lets the progress window repaint and register its cancel button during this
            ' long loop of web calls.
            System.Windows.Forms.Application.DoEvents()

            ' Species ID 0 and species flagged by IsNegativNachweis, IsNichtKartiert or IsDummyArt
            ' get no mapping row. They therefore never appear in ArtMapping.
            If Art = 0 Then Continue For
            If _App.NetObjects.Functions.IsNegativNachweis(Art) Then Continue For
            If _App.NetObjects.Functions.IsNichtKartiert(Art) Then Continue For
            If _App.NetObjects.Functions.IsDummyArt(Art) Then Continue For

            If fProgress.IsCancelClicked Then

                ' A cancel request needs confirmation. If the user answers No, the flag is reset
                ' and processing continues; if Yes, the loop ends and the rows built so far are
                ' still bound to the grid.
                If MessageBox.Show("Möchten Sie den Vorgang wirklich abbrechen?", "Vorgang abbrechen?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                    fProgress?.CloseProgress()
                    fProgress?.Dispose()

                    Exit For
                Else
                    fProgress.IsCancelClicked = False
                End If
            End If

            If ForceGetTaxonID Then
                ' Für jede Art die neue Taxon-ID vom Web-Service anfordern
                strResult = ""
                ' Deleting the saved entry leaves strResult empty, so the non-numeric branch below
                ' fetches a fresh taxon ID from the service.
                Call _App.NetObjects.Registry.Delete34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiExportWerbeo_ArtMapping_" & ID_Portal, CStr(Art))
            Else
                ' Schnelle Ermittlung (geht davon aus, dass die vom Nutzer festgelegte Zuordnung immer Vorrang hat)
                strResult = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiExportWerbeo_ArtMapping_" & ID_Portal, CStr(Art), "").Trim
            End If

            ' Example: no saved entry for species 123 on portal 4 makes strResult empty, so
            ' GetTaxonID is called. If it returns 9876, "9876" is saved under key "123" in the
            ' section for portal 4, and the scientific name is shown.
            If Not IsNumber(strResult) Then
                i = Rest.GetTaxonID(SessionToken, ID_Portal, _App.NetObjects.ArtData.ArtData(Art).Art_Wissenschaftlich, Nothing)
                If i > 0 Then
                    strArtName = _App.NetObjects.ArtData.ArtData(Art).Art_Wissenschaftlich
                    Call _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiExportWerbeo_ArtMapping_" & ID_Portal, CStr(Art), i.ToString)
                Else ' keine Zuordnung gefunden 
                    strArtName = "- keine Zuordnung -"
                End If
            Else
                ' A saved value wins over any lookup. The displayed portal name is fetched for
                ' that stored taxon ID.
                i = CInt(strResult.Trim)
                strArtName = Rest.GetTaxonName(SessionToken, ID_Portal, i)
            End If

            iRow = _DataTable_ArtMapping.NewRow
            With iRow
                .Item("ID_Art") = Art
                .Item("Art_MultiBaseCS") = _App.NetObjects.ArtData.ArtData(Art).DisplayText
                .Item("Art_Werbeo") = strArtName
            End With
            _DataTable_ArtMapping.Rows.Add(iRow)
        Next

        fProgress?.CloseProgress()
        fProgress?.Dispose()

        With DataGrid_ArtMapping
            .SuspendLayout()

            ' Clearing the data source, rows and bindings before rebinding prevents columns or
            ' rows from the previous table from remaining in the grid.
            .DataSource = Nothing
            .Rows.Clear()

            .DataBindings.Clear()

            .DataSource = _DataTable_ArtMapping
            ' The species ID column stays in the table because ArtMapping, the export and the
            ' double-click handler read it from each row. It is only hidden from view.
            .Columns("ID_Art").Visible = False
            .Columns("Art_MultiBaseCS").HeaderText = "Art (MultiBaseCS)"
            .Columns("Art_Werbeo").HeaderText = "Art (Werbeo)"

            .Columns("Art_MultiBaseCS").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Art_Werbeo").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            ' Equal fill weights split the visible width evenly between the local and the portal
            ' species name.
            .Columns("Art_MultiBaseCS").FillWeight = 50
            .Columns("Art_Werbeo").FillWeight = 50

            .Columns("Art_MultiBaseCS").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Art_Werbeo").SortMode = DataGridViewColumnSortMode.Automatic

            .ResumeLayout()
        End With

        DataGrid_ArtMapping.Invalidate()
    End Sub

    ''' <summary>
    ''' Builds a combo-box cell whose first item, "- nicht exportieren -", carries the tag -1,
    ''' followed by one item per key of Arten with the name as both text and tag. Sorting is
    ''' switched on and the tag serves as the value.
    ''' </summary>
    Private Function GetDataGridViewComboBoxCell_ArtMapping(ByVal Arten As SortedList(Of String, Integer)) As DataGridViewComboBoxCell
        Dim oCell As New DataGridViewComboBoxCell
        Dim LItem As New System.Windows.Forms.ListViewItem
        Dim strArt As String

        With LItem
            .Text = "- nicht exportieren -"
            .Tag = -1
        End With

        oCell.Items.Add(LItem)

        If Not Arten Is Nothing Then
            For Each strArt In Arten.Keys
                LItem = New System.Windows.Forms.ListViewItem
                With LItem
                    .Text = strArt
                    .Tag = strArt
                End With
                oCell.Items.Add(LItem)
            Next
        End If

        With oCell
            .Sorted = True
            .ValueMember = "Tag"
            .DisplayMember = "Text"
        End With

        Return oCell

    End Function

    ''' <summary>
    ''' Returns the distinct, non-zero species IDs to be mapped. In database mode it covers all
    ''' records; otherwise it covers the filtered records plus all records that share a group with
    ''' any of them.
    ''' </summary>
    Private Function GetArten() As List(Of Integer)
        Dim res As New List(Of Integer)
        Dim i As Integer = 0
        Dim dsValue As DataSet = Nothing
        Dim strBandings As New StringBuilder

        Select Case Me.DataSourceModus

            Case clsEnums.eDataSourceMode.DataBase

                ' DISTINCT already removes duplicates here, so only zero or empty species IDs need
                ' to be skipped.
                dsValue = _App.Database.GetDataset("SELECT DISTINCT(ID_Art) AS ID_Art FROM tblDaten")

                For Each dRow As DataRow In dsValue.Tables(0).Rows
                    If nz(dRow.Item("ID_Art"), 0) = 0 Then Continue For

                    res.Add(CInt(nz(dRow.Item("ID_Art"), 0)))
                Next

            ' The GUID list is sent in batches. A batch is run once its text grows beyond
            ' MaxQueryLength or the last GUID is reached, and since the length check comes after
            ' appending, a batch can exceed the limit by one GUID. An empty GUID list runs no
            ' query and returns an empty list.
            Case Else
                ' Arten der gefilterten Beobachtungen blockweise ermitteln
                For i = 0 To GUID_Daten_Filter.Count - 1
                    ' GUID hinzufügen
                    If strBandings.Length > 0 Then strBandings.Append(",")
                    strBandings.Append(FormatGUID(GUID_Daten_Filter(i), _App.Database.OLEDBConnection, ",", True))

                    If strBandings.Length > _App.Database.MaxQueryLength OrElse i = GUID_Daten_Filter.Count - 1 Then
                        ' First query: species of filtered records that belong to no group.
                        dsValue = _App.Database.GetDataset("SELECT DISTINCT(ID_Art) AS ID_Art FROM tblDaten WHERE GUID_Daten IN (" & strBandings.ToString & ") AND GUID_Group IS NULL")

                        For Each dRow As DataRow In dsValue.Tables(0).Rows
                            If nz(dRow.Item("ID_Art"), 0) = 0 Then Continue For
                            ' Species already found in an earlier batch or query are skipped, so
                            ' the result stays free of duplicates across batches.
                            If res.Contains(CInt(nz(dRow.Item("ID_Art"), 0))) Then Continue For
                            res.Add(CInt(nz(dRow.Item("ID_Art"), 0)))
                        Next

                        ' Second query: species of every record whose group contains at least one
                        ' filtered record, so a selected record brings in the species of its whole
                        ' group.
                        dsValue = _App.Database.GetDataset("SELECT DISTINCT(ID_Art) AS ID_Art FROM tblDaten WHERE GUID_Group IN (SELECT DISTINCT GUID_Group FROM tblDaten WHERE GUID_Daten IN (" & strBandings.ToString & ") AND NOT GUID_Group IS NULL)")

                        For Each dRow As DataRow In dsValue.Tables(0).Rows
                            If nz(dRow.Item("ID_Art"), 0) = 0 Then Continue For
                            If res.Contains(CInt(nz(dRow.Item("ID_Art"), 0))) Then Continue For
                            res.Add(CInt(nz(dRow.Item("ID_Art"), 0)))
                        Next

                        ' Clearing the builder starts the next batch with an empty GUID list.
                        strBandings.Clear()
                    End If
                Next
        End Select

        Return res
    End Function

    ''' <summary>
    ''' If the portal returns no surveys, a message is shown and only "- keine Auswahl -" is offered.
    ''' The saved "ID_Survey" setting is selected only if that ID is in the new list; otherwise "0"
    ''' is selected.
    ''' </summary>
    Private Sub RefreshSurveys()
        ' Fills the survey list for the current portal and preselects the saved survey if the
        ' service still offers it.
        Dim Surveys As New SortedList(Of String, clsREST_Werbeo_Survey)
        Dim iPortal As Integer
        Dim blnSelected As Boolean = False

        ' Liste der Surveys einlesen
        Surveys = Rest.GetSurveys(ID_Portal)

        If Surveys.Count = 0 Then
            MsgBox("Es können keine Projekte von der Plattform WerBeo abgerufen werden.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle), _App.Version.AppTitle)
            txtSurvey.Clear()
            txtSurvey.AddItem("0", "- keine Auswahl -", "", Nothing)
            txtSurvey.Value = "0"
            Exit Sub
        End If

        ' persönliche Einstellungen laden
        iPortal = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Survey", "0"))

        ' Projekt-Liste abarbeiten
        txtSurvey.Clear()
        txtSurvey.AddItem("0", "- keine Auswahl -", "", Nothing)
        For Each p As KeyValuePair(Of String, clsREST_Werbeo_Survey) In Surveys
            If CBool(p.Value.IsMultiBaseCSSurvey) Then
                txtSurvey.AddItem(p.Value.id, p.Key, "", Nothing)
            Else
                ' Surveys not flagged for this application are still listed, but with this suffix;
                ' BeforeNext refuses to leave the options page while such a survey is selected.
                txtSurvey.AddItem(p.Value.id, p.Key & " (kein Export möglich)", "", Nothing)
            End If

            If p.Value.id = iPortal Then blnSelected = True ' markieren
        Next

        If blnSelected Then
            txtSurvey.Value = iPortal.ToString
        Else
            txtSurvey.Value = "0"
        End If
    End Sub

    ''' <summary>
    ''' With no portal, the survey list is reduced to the placeholder and locked, and survey
    ''' creation is disabled. Choosing a real portal unlocks both and loads that portal's surveys.
    ''' </summary>
    Private Sub txtPortal_ValueChanged(ByVal Sender As Object) Handles txtPortal.ValueChanged
        If ID_Portal = 0 Then
            txtSurvey.Clear()
            txtSurvey.AddItem("0", "- keine Auswahl -", "", Nothing)
            txtSurvey.Value = "0"
            cmdCreateSurvey.Enabled = False
            txtSurvey.IsReadOnly = True
        Else
            cmdCreateSurvey.Enabled = True
            txtSurvey.IsReadOnly = False
            RefreshSurveys()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new survey on the selected portal after the user enters a name and description.
    ''' The local Rest and SessionToken shadow the form's fields, so this handler logs in again with
    ''' a separate client and leaves the shared token unchanged.
    ''' </summary>
    Private Sub cmdCreateSurvey_Click(sender As Object, e As EventArgs) Handles cmdCreateSurvey.Click
        Dim objFrmCreateWerbeoSurvey As frmCreateWerbeoSurvey
        Dim Rest As clsREST_Werbeo
        Dim SessionToken As String = ""
        Dim Surveys As New SortedList(Of String, clsREST_Werbeo_Survey)
        Dim NewSurvey As clsREST_Werbeo_Survey
        Dim strSurveyName As String = ""
        Dim strSurveyDescription As String = ""
        Dim strErrorMsg As String = ""

        If ID_Portal = 0 Then Exit Sub

        objFrmCreateWerbeoSurvey = New frmCreateWerbeoSurvey
        If objFrmCreateWerbeoSurvey.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub

        strSurveyName = objFrmCreateWerbeoSurvey.SurveyName
        strSurveyDescription = objFrmCreateWerbeoSurvey.SurveyDescription

        Rest = New clsREST_Werbeo(_App)
        SessionToken = Rest.CheckLoginData(txtBenutzername.Value, Password)

        Surveys = Rest.GetSurveys(ID_Portal)
        ' Name clash check: the entered name is lowercased and compared with each trimmed,
        ' lowercased survey name. On a match the existing survey is selected instead of a
        ' duplicate being created.
        For Each s In Surveys
            If strSurveyName.ToLower = s.Key.Trim.ToLower Then
                Application.ShowMsgBox_Info("Es ist bereits ein Projekt mit dieser Bezeichnung vorhanden.")
                txtSurvey.Value = CStr(s.Value.id)
                Exit Sub
            End If
        Next

        ' New surveys are created with restricted availability and the "MBCS" tag.
        NewSurvey = New clsREST_Werbeo_Survey
        With NewSurvey
            .name = strSurveyName
            .description = strSurveyDescription
            .availability = "RESTRICTED"
            .AddTag("MBCS")
        End With

        ' CreateSurvey returning 0 means failure. The service's error text is shown when it
        ' supplies one.
        If Rest.CreateSurvey(SessionToken, ID_Portal, NewSurvey, strErrorMsg) = 0 Then
            If strErrorMsg.Trim <> "" Then
                Call Application.ShowMsgBox_Error("Das Projekt konnte nicht angelegt werden." & ControlChars.NewLine & ControlChars.NewLine & strErrorMsg)
            Else
                Call Application.ShowMsgBox_Error("Das Projekt konnte nicht angelegt werden.")
            End If

            Exit Sub
        End If

        ' Projekt-Liste aktualisieren
        RefreshSurveys()
    End Sub

    ''' <summary>
    ''' Double-clicking a species row opens a taxon search prefilled with that species' scientific
    ''' name. Header clicks (row index -1) and rows without a numeric species ID are ignored.
    ''' </summary>
    Private Sub DataGrid_ArtMapping_CellDoubleClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_ArtMapping.CellDoubleClick
        Dim fArtenSuche As frmSearchArtenWerbeo = Nothing
        Dim intIDArt As Integer = 0, strSuchwert As String = "", strResult As String = "", iTaxonID As Integer = 0

        ' Nur Artenzeilen akzeptieren
        If e.RowIndex < 0 Then Exit Sub
        If Not IsNumber(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("ID_Art").Value) Then Exit Sub
        intIDArt = CInt(DataGrid_ArtMapping.Rows(e.RowIndex).Cells("ID_Art").Value)
        strSuchwert = _App.NetObjects.ArtData.ArtData(intIDArt).Art_Wissenschaftlich

        fArtenSuche = New frmSearchArtenWerbeo
        With fArtenSuche
            .Text = Application.Version.AppTitle
            .Application = Me.Application
            .InitSuchwert = strSuchwert

            ' Eingabehilfe-Einstellungen übertragen
            .SessionToken = SessionToken
            .ID_Portal = ID_Portal
        End With

        ' Art suchen
        If fArtenSuche.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
            fArtenSuche?.Dispose()
            fArtenSuche = Nothing
        Else
            iTaxonID = fArtenSuche.TaxonID
            strResult = Rest.GetTaxonName(SessionToken, ID_Portal, iTaxonID)

            fArtenSuche?.Dispose()
            fArtenSuche = Nothing

            ' Das Werbeo-Art-Feld aktualisieren
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiExportWerbeo_ArtMapping_" & ID_Portal, CStr(intIDArt), iTaxonID.ToString)
            DataGrid_ArtMapping.Rows(e.RowIndex).Cells("Art_Werbeo").Value = strResult
            DataGrid_ArtMapping.Invalidate()
        End If
    End Sub

    Private Sub cmdArtMappingRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdArtMappingRefresh.Click
        Call RefreshMappingArten(True)
    End Sub

    ''' <summary>
    ''' Writes the saved mappings of the current portal to an XML file. Each MappingItem holds
    ''' ID_Art, TaxonID and both display names, and only rows with a saved numeric, non-zero taxon
    ''' ID are written.
    ''' </summary>
    Private Sub cmdArtMappingExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdArtMappingExport.Click
        Dim strFile As String = ""
        Dim objXMLWriter As XmlTextWriter = Nothing
        Dim intID_Art As Integer = 0
        Dim strTaxonID As String = ""

        strFile = Application.ShowSaveFileDialog("Mapping als XML-Datei exportieren", cRegistryName, "LastExportXMLFile", "Extensible Markup Language-Dateien (*.xml)|*.xml", 1, "*.xml", "")
        If strFile.Trim = "" Then Exit Sub

        ' Wenn die Datei bereits vorhanden ist, diese zunächst löschen
        If System.IO.File.Exists(strFile) Then System.IO.File.Delete(strFile)
        If System.IO.File.Exists(strFile) Then
            Application.ShowMsgBox_Error("Eine bereits vorhandene XML-Datei konnte nicht gelöscht werden.")
            Exit Sub
        End If

        ' The file is written in ISO-8859-1 with four-space indentation.
        objXMLWriter = New XmlTextWriter(strFile, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        With objXMLWriter

            ' XML-Dokument-Anfang schreiben
            .Formatting = Formatting.Indented
            .Indentation = 4

            Call .WriteStartDocument()
            ' The structure is a root element named "xml" containing one ArtMappingWerbeo element,
            ' which the import checks for before reading any MappingItem.
            Call .WriteStartElement("xml")
            Call .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")

            ' Datei-Element schreiben: Mappingdaten
            Call .WriteStartElement("ArtMappingWerbeo")

            ' Für jeden Arten-Eintrag abarbeiten
            For Each row As DataGridViewRow In DataGrid_ArtMapping.Rows

                intID_Art = nz(row.Cells("ID_Art").Value, 0)
                If intID_Art = 0 Then Continue For

                strTaxonID = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiExportWerbeo_ArtMapping_" & ID_Portal.ToString, CStr(intID_Art), "").Trim
                If Not IsNumber(strTaxonID.Trim) Then Continue For
                If CInt(strTaxonID.Trim) = 0 Then Continue For

                ' Art-Element schreiben
                Call .WriteStartElement("MappingItem")

                ' Zuordnungldaten schreiben
                Call WriteXMLElement(objXMLWriter, "ID_Art", intID_Art.ToString, "")
                Call WriteXMLElement(objXMLWriter, "TaxonID", strTaxonID.Trim, "")
                Call WriteXMLElement(objXMLWriter, "Art_MultiBaseCS", CType(nz(row.Cells("Art_MultiBaseCS").Value, ""), String), "")
                Call WriteXMLElement(objXMLWriter, "Art_Werbeo", CType(nz(row.Cells("Art_Werbeo").Value, ""), String), "")

                ' Art-Element beenden
                Call .WriteEndElement()
            Next

            ' Datenelement beenden
            Call .WriteEndElement()

            Call .Close()
        End With


        ' Überprüfen, ob die Datei erzeugt worden ist
        If Not System.IO.File.Exists(strFile) Then
            Application.ShowMsgBox_Error("Die XML-Datei konnte nicht erzeugt werden.")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reads mappings from an XML file and saves them under the currently selected portal, whatever
    ''' portal the file was written for, then rebuilds the grid.
    ''' </summary>
    Private Sub cmdArtMappingImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdArtMappingImport.Click
        Dim strFiles As List(Of String) = Nothing
        Dim strFile As String = ""
        Dim objXmlDoc As System.Xml.XPath.XPathDocument = Nothing
        Dim objNavigator As System.Xml.XPath.XPathNavigator = Nothing
        Dim objItems As System.Xml.XPath.XPathNodeIterator = Nothing

        ' Dateinamen ermitteln
        strFiles = Application.ShowOpenFileDialog("Mapping aus XML-Datei importieren", cRegistryName, "LastImportXMLFile", "Extensible Markup Language-Dateien (*.xml)|*.xml", 1, False)
        If strFiles.Count = 0 Then Exit Sub

        strFile = strFiles(0)
        If Not System.IO.File.Exists(strFile) Then Exit Sub

        Dim objReaderSettings As New XmlReaderSettings
        ' DTDs are ignored and no resolver is set, so the file is parsed without fetching external
        ' resources.
        objReaderSettings.DtdProcessing = DtdProcessing.Ignore
        objReaderSettings.XmlResolver = Nothing
        objReaderSettings.CloseInput = True
        Using objReader As XmlReader = XmlReader.Create(System.IO.File.OpenRead(strFile), objReaderSettings)
            objXmlDoc = New System.Xml.XPath.XPathDocument(objReader)
        End Using
        objNavigator = objXmlDoc.CreateNavigator

        ' Vorhandene Datei mit Taxon-Information einlesen
        objItems = objNavigator.Select("//ArtMappingWerbeo")
        ' Files without an ArtMappingWerbeo element are ignored completely.
        If objItems.Count = 0 Then Exit Sub

        ' Mapping-Info einlesen
        objItems = objNavigator.Select("//MappingItem")
        While objItems.MoveNext
            Dim strID_Art As String = "", strTaxonID As String = ""

            ' Missing ID_Art or TaxonID elements leave the value empty, and the numeric checks
            ' below then skip that item.
            If Not objItems.Current.SelectSingleNode("ID_Art") Is Nothing Then strID_Art = objItems.Current.SelectSingleNode("ID_Art").InnerXml.Trim
            If Not objItems.Current.SelectSingleNode("TaxonID") Is Nothing Then strTaxonID = objItems.Current.SelectSingleNode("TaxonID").InnerXml.Trim

            If Not IsNumber(strID_Art) Then Continue While
            If Not IsNumber(strTaxonID) Then Continue While

            ' Each imported entry overwrites any saved mapping for that species on the current
            ' portal.
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiExportWerbeo_ArtMapping_" & ID_Portal, strID_Art, strTaxonID)
        End While

        ' Artenuzordnung in Tabelle neu aufbauen
        Call RefreshMappingArten(False)
    End Sub

    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
        _App?.System?.ShowHelp(clsEnums.eHelpContext.Exportfunktionen, "")
    End Sub

    ''' <summary>
    ''' Setting Cancel stops the form from entering WinForms context-help mode; the help topic is
    ''' opened directly instead.
    ''' </summary>
    Private Sub frmAssiExportWerbeo_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' The description label is resized after the form is shown. It gets more width when no picture
    ''' is displayed, and LogicalToDeviceUnits scales the margins to the current DPI.
    ''' </summary>
    Private Sub frmAssiExportWerbeo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub

End Class
