' Collects the settings for a MultiBaseCS data check through a multi-page wizard form and hands
' them to the caller as read-only properties. The constructor labels the wizard pages and check
' boxes, restores earlier choices from per-form registry settings, fills the check group drop-down
' for the current Bundesland, and then runs the refresh methods. Most properties read control
' state at the moment they are asked, so their values follow whatever the user has changed since.
' The IsCheckInternDataBase flag decides which data source page the wizard shows and gates several
' properties: some report False in intern mode, others in extern mode. _App must be set before
' Storage, CheckCombo or the registry reads are used.
Imports Syncfusion.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Tools

Partial Public Class frmAssiCheckMBCS
    Inherits KryptonForm

#Region "Controls"

#End Region ' Controls

#Region "Private Member"

    Private _IsLoading As Boolean = False
    Private _IsCheckInternDataBase As Boolean = False
    ''' <summary>
    ''' List of user-defined checks. The User_Checks property hands out this same list instance, so
    ''' a caller's additions are visible to the form, and the form's additions are visible to the
    ''' caller.
    ''' </summary>
    Private _UserChecks As New List(Of BaseClasses.clsUserCheck)
    Private _Check_OrtstypHabitat As Boolean = False
    Private _Check_UGsWerkvertrag As Boolean = False

#End Region ' Private Member

#Region "public Properties"

    ''' <summary>
    ''' Returns the live list rather than a copy, so callers share it with the form.
    ''' </summary>
    Public ReadOnly Property User_Checks As List(Of BaseClasses.clsUserCheck)
        Get
            Return _UserChecks
        End Get
    End Property

    Public ReadOnly Property Check_CompareDBArten As Boolean
        Get
            Return chkCheckCompareDBArten.Checked
        End Get
    End Property

    Public ReadOnly Property Check_CompareDBBeobachter As Boolean
        Get
            Return chkCheckCompareDBBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property Check_CompareDBBeobachtungen As Boolean
        Get
            Return chkCheckCompareDBBeobachtungen.Checked
        End Get
    End Property


    Public ReadOnly Property Check_CompareDBExtern As Boolean
        Get
            Return chkCheckCompareDBExtern.Checked
        End Get
    End Property


    Public ReadOnly Property Check_Files As Boolean
        Get
            Return chkCheckFiles.Checked
        End Get
    End Property

    ''' <summary>
    ''' Only counts when the intern database is checked. In extern mode this returns False whatever
    ''' the check box shows, so a caller can pass it on without testing the mode itself.
    ''' </summary>
    Public ReadOnly Property UpdateData_Verwendung As Boolean
        Get
            If IsCheckInternDataBase = False Then
                Return False
            Else
                Return chkUpdateDataVerwendung.Checked
            End If
        End Get
    End Property

    Public ReadOnly Property UpdateData_VerwendungSensibleArten As Boolean
        Get
            If IsCheckInternDataBase = False Then
                Return False
            Else
                Return chkUpdateDataVerwendungSensibleArten.Checked
            End If
        End Get
    End Property


    ''' <summary>
    ''' The Tag holds the full connection string as saved in the registry, while the text box shows
    ''' a form of it rebuilt through clsUDLData. A Nothing Tag yields "", so callers can test for an
    ''' empty string instead of Nothing.
    ''' </summary>
    Public ReadOnly Property Check_CompareDBExternConnectionString As String
        Get
            If txtCheckCompareDBExtern.Tag Is Nothing Then
                Return ""
            Else
                Return txtCheckCompareDBExtern.Tag.ToString.Trim
            End If
        End Get
    End Property


    ''' <summary>
    ''' The constructor fills this from the registry, or from the application's picture path when
    ''' nothing was saved.
    ''' </summary>
    Public ReadOnly Property Check_FilesFolder As String
        Get
            Return txtFilesFolder.Value.Trim
        End Get
    End Property


    Public ReadOnly Property Check_UGsWerkvertrag As Boolean
        Get
            Return _Check_UGsWerkvertrag
        End Get
    End Property


    Public ReadOnly Property Check_OrtstypHabitat As Boolean
        Get
            Return _Check_OrtstypHabitat
        End Get
    End Property


    Public ReadOnly Property Check_InvalidBiometricData As Boolean
        Get
            Return chkCheckInvalidBiometricData.Checked
        End Get
    End Property

    Public ReadOnly Property Check_InvalidRefListValues As Boolean
        Get
            Return chkCheckInvalidRefListValues.Checked
        End Get
    End Property

    ''' <summary>
    ''' Buffer for the location check. It is taken from the text box when that holds a number and is
    ''' 1000 otherwise: for example "250" gives 250, while an empty or non-numeric entry gives 1000.
    ''' </summary>
    Public ReadOnly Property Check_LocationInBundesland_Puffer As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtPuffer.Value) = True Then
                Return CInt(txtPuffer.Value)
            Else
                Return 1000
            End If
        End Get
    End Property

    Public ReadOnly Property Check_LocationInBundesland As Boolean
        Get
            Return chkCheckLocationInBundesland.Checked
        End Get
    End Property

    Public ReadOnly Property Datasource_UseAllOrte As Boolean
        Get
            Return chkUseAllOrte.Checked
        End Get
    End Property


    Public ReadOnly Property Check_InvalidOrSynonymSpecies As Boolean
        Get
            Return chkCheckInalidOrSynonymSpecies.Checked
        End Get
    End Property

    ''' <summary>
    ''' Gated the opposite way to the UpdateData properties. In intern mode this is always False,
    ''' and only in extern mode does the check box count.
    ''' </summary>
    Public ReadOnly Property Check_UpdatedItems As Boolean
        Get
            If IsCheckInternDataBase = True Then
                Return False
            Else
                Return chkCheckUpdatedItems.Checked
            End If
        End Get
    End Property

    Public ReadOnly Property Check_RequiredFields As Boolean
        Get
            Return chkCheckRequiredFields.Checked
        End Get
    End Property

    ''' <summary>
    ''' Setting the mode moves the wizard straight to the matching data source page, intern or
    ''' extern, and redraws the form through RefreshDesign. This leaves whichever page was shown
    ''' before.
    ''' </summary>
    Public Property IsCheckInternDataBase As Boolean
        Get
            Return _IsCheckInternDataBase
        End Get
        Set(ByVal value As Boolean)
            _IsCheckInternDataBase = value
            If value = True Then
                WizardControl.SelectedPage = Page_DataSourceMode_Intern
            Else
                WizardControl.SelectedPage = Page_DataSourceMode_Extern
            End If
            RefreshDesign()
        End Set
    End Property

#End Region

#Region "private Properties"


    ''' <summary>
    ''' In extern mode this reports EmptyDataBase; in intern mode it reports DataBase.
    ''' </summary>
    Public ReadOnly Property DatasourceModus_Intern As BaseClasses.clsEnums.eDataSourceMode
        Get
            If IsCheckInternDataBase = False Then
                Return BaseClasses.clsEnums.eDataSourceMode.EmptyDataBase
            Else
                Return If(optDataBase.Checked = True, BaseClasses.clsEnums.eDataSourceMode.DataBase, BaseClasses.clsEnums.eDataSourceMode.DataBase)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Select Case on a local True picks the first Case whose expression is True. The first branch
    ''' therefore runs when optFile is checked, and every other choice maps to Online. In file mode
    ''' a loaded database object wins over a loaded dataset, and when neither has been loaded the
    ''' result falls through to none. In intern mode the result is none at once.
    ''' </summary>
    Private ReadOnly Property DatasourceModus_Extern As BaseClasses.clsEnums.eMBCEDataSourceModus
        Get
            Dim Ro As Boolean = True
            If IsCheckInternDataBase = True Then
                Return BaseClasses.clsEnums.eMBCEDataSourceModus.none
            Else
                Select Case Ro
                    Case optFile.Checked
                        If Not _DataBase Is Nothing Then
                            Return BaseClasses.clsEnums.eMBCEDataSourceModus.DataBase
                        End If
                        If Not _Dataset Is Nothing Then
                            Return BaseClasses.clsEnums.eMBCEDataSourceModus.Dataset
                        End If
                    Case Else
                        Return BaseClasses.clsEnums.eMBCEDataSourceModus.Online
                End Select
                Return BaseClasses.clsEnums.eMBCEDataSourceModus.none
            End If
        End Get
    End Property

    ''' <summary>
    ''' Created on first use with the proxy of the current application, so _App must be set before
    ''' this is read. The instance is then kept, and later proxy changes are not passed on to it.
    ''' </summary>
    Private ReadOnly Property Storage As BaseClasses.clsStorage
        Get
            If _Storage Is Nothing Then
                _Storage = New BaseClasses.clsStorage
                _Storage.Proxy = _App.Proxy.Proxy
            End If
            Return _Storage
        End Get
    End Property


    Private ReadOnly Property Dataset As BaseClasses.clsDataBaseDataset
        Get
            Return _Dataset
        End Get
    End Property

    Private ReadOnly Property DataBase As BaseClasses.clsApplication_Database
        Get
            Return _DataBase
        End Get
    End Property

#End Region

#Region "public Methods"

    ''' <summary>
    ''' Returns "" unless the file option is selected, so an entered path is ignored once the user
    ''' switches to another source.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            If optFile.Checked = True Then
                Return txtFile.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property MBCSStorage_StoragePassword As String
        Get
            If optStorage.Checked = True Then
                Return txt_Storage_Password.Text.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The storage ID is trimmed and upper-cased, so "ab12 " and "AB12" address the same storage.
    ''' </summary>
    Public ReadOnly Property MBCSStorage_ID_Storage As String
        Get
            If optStorage.Checked = True Then
                Return txt_ID_Storage.Text.Trim.ToUpper
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Calls Storage.GetDescription each time it is read, passing the trimmed, upper-cased ID and
    ''' the trimmed password. The storage object is created on first use.
    ''' </summary>
    Public ReadOnly Property MBCSStorage_Bemerkung As String
        Get
            If optStorage.Checked = True Then
                Return Storage.GetDescription(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword)
            Else
                Return ""
            End If
        End Get
    End Property


    ''' <summary>
    ''' Replacing the application drops the loaded database and dataset, so DatasourceModus_Extern
    ''' returns none for the file mode until they are loaded again.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            _DataBase = Nothing
            _Dataset = Nothing
        End Set
    End Property


    ''' <summary>
    ''' InitializeComponent must run first because every later step touches designer controls. _App
    ''' is stored next because the image, registry and combo calls below read it.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        Dim DbUDL As Standard.Components.clsUDLData = Nothing
        Dim ConnString As String = ""
        ' This call is required by the windows form designer.
        InitializeComponent()
        _App = Application
        ' Add any initialization after the InitializeComponent() call.
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .HelpButton.Text = "&Hilfe"
            .HelpButton.Visible = True
            .HelpButton.Enabled = True
        End With
        ' Storage
        With Page_MBCS_Storage
            .Description = "Geben Sie die Zugangsdaten für den MultiBaseCS Online-Speicher an."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Importdaten
        With Page_ImportDataBaseProperties
            .Description = "Übersicht über die Importdatenbank."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Datenquellemodus extern
        With Page_DataSourceMode_Extern
            .Description = "Legen Sie den Modus für die Datenquelle für die Datenprüfung fest."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Datenquellemodus intern
        With Page_DataSourceMode_Intern
            .Description = "Legen Sie den Modus für die Datenquelle für die Datenprüfung fest."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Datenquellemodus file
        With Page_Filename
            .Description = "Geben Sie den Pfad zu der zu prüfenden Datenbank an."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Check Gruppe festlegen
        With Page_CheckGroup
            .Description = "Legen Sie den Prüfmodus fest."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Checks festlegen
        With Page_CheckItems
            .Description = "Legen Sie fest, welche Standard-Datenprüfungen absolviert werden sollen."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Optionen festlegen
        With Page_Properties
            .Description = "Legen Sie weitere Eigenschaften zum Prüfumfang fest."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Benutzerdefinierte Checks hinzufügen
        With Page_UserChecks
            .Description = "Fügen Sie benutzerdefinierte Datenprüfungen hinzu."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        ' Daten anpassen
        With Page_UpdateData
            .Description = "Legen Sie fest, ob Daten der Prüfdatenbank angepasst werden sollen."
            .Title = "MultiBaseCS Datenprüfung"
        End With
        cmdRemoveUserCheck.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Access)
        cmdClearUserChecks.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.MarkLoeschen_16x16_72)
        Page_ImportDataBaseProperties.HelpVisible = False
        Page_CheckItems.HelpVisible = False
        Page_MBCS_Storage.HelpVisible = False
        Page_Filename.HelpVisible = False
        Page_DataSourceMode_Extern.HelpVisible = False
        Page_DataSourceMode_Intern.HelpVisible = False
        Page_UserChecks.HelpVisible = False
        Page_CheckGroup.HelpVisible = False
        Page_UpdateData.HelpVisible = False
        Page_Properties.HelpVisible = False
        ' Help buttons are hidden on every page, while HelpEnabled is true for seven pages and
        ' false for the other three.
        Page_ImportDataBaseProperties.HelpEnabled = True
        Page_CheckItems.HelpEnabled = True
        Page_MBCS_Storage.HelpEnabled = True
        Page_Filename.HelpEnabled = True
        Page_DataSourceMode_Extern.HelpEnabled = True
        Page_UserChecks.HelpEnabled = True
        Page_DataSourceMode_Intern.HelpEnabled = True
        Page_CheckGroup.HelpEnabled = False
        Page_UpdateData.HelpEnabled = False
        Page_Properties.HelpEnabled = False
        ' These Description values replace the ones assigned in the With blocks above, since the
        ' later assignment wins.
        Page_DataSourceMode_Extern.Description = "Wählen Sie den Quell-Modus für die zu prüfende Datenbank."
        Page_Filename.Description = "Geben Sie die Datei für die zu prüfende Datenbank an."
        Page_MBCS_Storage.Description = "Geben Sie die Zugangsdaten für den MultiBaseCS Online-Speicher an."
        Page_ImportDataBaseProperties.Description = "Übersicht über die zu prüfende Datenbank."
        Page_CheckItems.Description = "Wählen Sie einzelne Prüffunktionen aus."
        Page_DataSourceMode_Intern.Description = "Wählen Sie den Quell-Modus für die zu prüfenden Daten."
        Page_UserChecks.Description = "Fügen Sie bei Bedarf benutzerdefinierte Prüfungen hinzu."
        Page_CheckGroup.Description = "Wählen Sie den Prüfmodus für Ihre Prüfung."
        Page_UpdateData.Description = "Legen Sie fest, ob Daten in der zu prüfenden Datenbank angepasst werden sollen."
        Page_Properties.Description = "Wählen Sie weitere Prüffunktionen und deren Optionen aus."
        ' The titles depend on the mode flag as it stands during construction. The
        ' IsCheckInternDataBase setter later switches pages and calls RefreshDesign but does not
        ' change these titles.
        If IsCheckInternDataBase = True Then
            Page_DataSourceMode_Extern.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_Filename.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_MBCS_Storage.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_ImportDataBaseProperties.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_CheckItems.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_DataSourceMode_Intern.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_UserChecks.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_CheckGroup.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_UpdateData.Title = "MultiBaseCS Beobachtungen prüfen"
            Page_Properties.Title = "MultiBaseCS Beobachtungen prüfen"
        Else
            Page_DataSourceMode_Extern.Title = "MultiBaseCS Datenbank prüfen"
            Page_Filename.Title = "MultiBaseCS Datenbank prüfen"
            Page_MBCS_Storage.Title = "MultiBaseCS Datenbank prüfen"
            Page_ImportDataBaseProperties.Title = "MultiBaseCS Datenbank prüfen"
            Page_CheckItems.Title = "MultiBaseCS Datenbank prüfen"
            Page_DataSourceMode_Intern.Title = "MultiBaseCS Datenbank prüfen"
            Page_UserChecks.Title = "MultiBaseCS Datenbank prüfen"
            Page_CheckGroup.Title = "MultiBaseCS Datenbank prüfen"
            Page_UpdateData.Title = "MultiBaseCS Datenbank prüfen"
            Page_Properties.Title = "MultiBaseCS Datenbank prüfen"
        End If
        chkCheckRequiredFields.Text = "Auf nicht ausgefüllte Pflichtfelder der Anwendung prüfen"
        chkCheckInvalidRefListValues.Text = "Auf Verwendung ungültiger Referenzwerte prüfen"
        chkCheckInalidOrSynonymSpecies.Text = "Auf Verwendung ungültiger Arten oder von Synonymen prüfen"
        chkCheckInvalidBiometricData.Text = "Auf Verwendung ungültiger biometrischer Daten prüfen"
        ' The Bundesland name is read through the constructor parameter, which is the same
        ' application object stored in _App.
        chkCheckLocationInBundesland.Text = "Auf Lage innerhalb des ausgewählten Bundeslandes prüfen (" & Standard.Components.clsGlobalFunctions.GetBundeslandName(Application.System.Bundesland) & ")"
        ' The file path box is read-only, with black text, so the path can only arrive through
        ' code, not by typing.
        txtFile.IsReadOnly = True
        txtFile.TextReadOnlyColor = Color.Black
        ' The wizard starts on the extern data source page until IsCheckInternDataBase is set.
        WizardControl.SelectedPage = Page_DataSourceMode_Extern
        With lstUserChecks
            .ValueMember = "Tag"
            .DisplayMember = "Text"
            .Sorted = True
        End With
        ' Each saved choice is stored as a string under the form's registry key, with "0" as the
        ' default, so CBool turns a missing entry into False. An entry that is neither numeric nor
        ' Boolean text makes CBool throw.
        chkUseAllOrte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseAllOrte", CStr(0)))
        chkCheckCompareDBArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBArten", CStr(0)))
        chkCheckCompareDBBeobachter.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachter", CStr(0)))
        chkCheckCompareDBBeobachtungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachtungen", CStr(0)))
        chkCheckCompareDBExtern.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBExtern", CStr(0)))
        chkCheckFiles.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckFiles", CStr(0)))

        chkUpdateDataVerwendung.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateDataVerwendung", CStr(0)))
        chkUpdateDataVerwendungSensibleArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateDataVerwendungSensibleArten", CStr(0)))
        txtFilesFolder.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilesFolder", "")
        If txtFilesFolder.Value.Trim = "" Then
            txtFilesFolder.Value = Application.Parameter.PicturePath.Value
        End If
        ' A saved connection string is parsed into clsUDLData only to build the display text. The
        ' trimmed original is kept in Tag, which is what Check_CompareDBExternConnectionString
        ' returns. With no saved string, both the text and the Tag are set to "".
        ConnString = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBExternConnectionString", "")
        If ConnString.Trim <> "" Then
            DbUDL = New Standard.Components.clsUDLData
            DbUDL.FromConnectionString(ConnString.Trim)
            txtCheckCompareDBExtern.Value = DbUDL.ConnectionString(False, True)
            txtCheckCompareDBExtern.Tag = ConnString.Trim
        Else
            txtCheckCompareDBExtern.Value = ""
            txtCheckCompareDBExtern.Tag = ""
        End If
        ' CheckCombo runs first, so the check group drop-down already holds its data and selection
        ' when RefreshFormData, RefreshDesign and RefreshList run.
        CheckCombo()
        Call RefreshFormData()
        RefreshDesign()
        Call RefreshList()
    End Sub

    ''' <summary>
    ''' Fills the check group drop-down for the current Bundesland and selects the group saved in
    ''' the registry.
    ''' </summary>
    Private Sub CheckCombo()
        Dim OrtsTypWert As String = ""
        Dim DarfNichtSein As New List(Of String)

        ' The saved group value comes from the registry with "0" as the default. An empty saved
        ' value is also turned into "0" below.
        OrtsTypWert = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckGroup", CStr(0))
        ' The Tag remembers the Bundesland for which the table was last loaded. When the Tag is
        ' unset or differs from the current Bundesland, the table is cleared so that groups of
        ' another Bundesland are not offered.
        If Not txtCheckGroup.Tag Is Nothing Then
            If txtCheckGroup.Tag <> Application.System.Bundesland Then
                txtCheckGroup.ClearDataTable()
            End If
        Else
            txtCheckGroup.ClearDataTable()
        End If
        If OrtsTypWert.Trim = "" Then
            OrtsTypWert = CStr(0)
        End If
        ' The table is rebuilt when it is empty or when the CheckGroups dataset is not in the
        ' cache. Or evaluates both sides, so the cache test always runs.
        If txtCheckGroup.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CheckGroups) = False Then
            DarfNichtSein.Clear()
            DarfNichtSein.Add(CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CheckGroups)))
            With txtCheckGroup
                .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                .OwnerForm = Me.ParentForm
                ' The filter string is built from the numeric Bundesland value: for example,
                ' Bundesland 3 gives "Bundesland=3". The list passed last holds the display member
                ' name of the CheckGroups dataset.
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CheckGroups, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "Bundesland=" & CStr(CInt(Application.System.Bundesland)), "Benutzerdefinierte Datenprüfung"), CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CheckGroups)), CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CheckGroups)), DarfNichtSein)
                .IsShowAllIfOnlyOneLeft = True
            End With
        End If
        If txtCheckGroup.MustRefresh Then
            txtCheckGroup.Refresh()
        End If
        ' The Bundesland is stored after loading, so the next call can tell whether the table must
        ' be cleared.
        txtCheckGroup.Tag = Application.System.Bundesland
        ' The saved value is selected only when it exists in the loaded table; otherwise "0" is
        ' selected. For example, a group "7" saved under another Bundesland and missing from the
        ' new table falls back to "0".
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtCheckGroup.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.CheckGroups, OrtsTypWert) = True Then
            txtCheckGroup.Value = OrtsTypWert
        Else
            txtCheckGroup.Value = "0"
        End If
    End Sub

#End Region


End Class
