' Sets up a data-check wizard form. The constructor captions the pages and check boxes, restores
' saved options from the registry section under the app title, then calls CheckCombo,
' RefreshFormData, RefreshDesign and RefreshList in that order. CheckCombo must run before
' RefreshFormData, because RefreshFormData branches on the check-group value the combo holds: "0"
' takes the individual check options and user-check files from the registry, and any other value
' takes them from the group's rows in tblCheckItems. CheckOnlineStorage validates storage
' credentials, and RefreshImportDBData opens the chosen source just long enough to refresh the
' database properties.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Partial Public Class frmAssiCheckMBCS : Inherits NORNERIO.Standard.Controls.DevEx.frmBase
    ''' <summary>
    ''' Registry section name used for every setting this form reads; changing it would lose all
    ''' previously saved options.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiCheckMBCS"
    ''' <summary>
    ''' Knopf keys passed to SymbolSetzen in the constructor to assign the add, remove and clear
    ''' icons.
    ''' </summary>
    Private Const cKnopfAddUserCheck As String = "AddUserCheck"
    Private Const cKnopfRemoveUserCheck As String = "RemoveUserCheck"
    Private Const cKnopfClearUserChecks As String = "ClearUserChecks"

    Private _IsLoading As Boolean = False
    Private _IsCheckInternDataBase As Boolean = False
    ''' <summary>
    ''' Filled by RefreshFormData, which clears it first, so it always reflects only the current
    ''' check-group choice.
    ''' </summary>
    Private _UserChecks As New List(Of clsUserCheck)
    ''' <summary>
    ''' Both flags are reset to False at the start of every RefreshFormData call.
    ''' </summary>
    Private _Check_OrtstypHabitat As Boolean = False
    Private _Check_UGsWerkvertrag As Boolean = False

    ''' <summary>
    ''' _App is assigned right after InitializeComponent, and every registry read below depends on
    ''' it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Dim DBData As clsUDLData
        Dim ConnStr As String = ""
        '
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        '
        InitializeComponent()
        '
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        '
        _App = Application

        Me.WizardControl.HilfeSichtbar = True
        With Page_MBCS_Storage
            .DescriptionText = "Geben Sie die Zugangsdaten für den MultiBaseCS Online-Speicher an."
            .Text = "Online-Speicher"
        End With
        With Page_ImportDataBaseProperties
            .DescriptionText = "Übersicht über die Importdatenbank."
            .Text = "Prüfdatenbank"
        End With
        With Page_DataSourceMode_Extern
            .DescriptionText = "Legen Sie den Modus für die Datenquelle für die Datenprüfung fest."
            .Text = "Datenquelle"
        End With
        With Page_DataSourceMode_Intern
            .DescriptionText = "Legen Sie den Modus für die Datenquelle für die Datenprüfung fest."
            .Text = "Datenquelle"
        End With
        With Page_Filename
            .DescriptionText = "Geben Sie den Pfad zu der zu prüfenden Datenbank an."
            .Text = "Datei"
        End With
        With Page_CheckGroup
            .DescriptionText = "Legen Sie den Prüfmodus fest."
            .Text = "Prüfmodus"
        End With
        With Page_CheckItems
            .DescriptionText = "Legen Sie fest, welche Standard-Datenprüfungen absolviert werden sollen."
            .Text = "Prüffunktionen"
        End With
        With Page_Properties
            .DescriptionText = "Legen Sie weitere Eigenschaften zum Prüfumfang fest."
            .Text = "Weitere Optionen"
        End With
        With Page_UserChecks
            .DescriptionText = "Fügen Sie benutzerdefinierte Datenprüfungen hinzu."
            .Text = "Benutzerdefinierte Prüfungen"
        End With
        With Page_UpdateData
            .DescriptionText = "Legen Sie fest, ob Daten der Prüfdatenbank angepasst werden sollen."
            .Text = "Daten anpassen"
        End With
        Call SymbolSetzen(cKnopfAddUserCheck, eIcons16.PlusBlau)
        Call SymbolSetzen(cKnopfRemoveUserCheck, eIcons16.SquareRedMinus)
        Call SymbolSetzen(cKnopfClearUserChecks, eIcons16.ScheibeRadierer)

        ' These assignments run after the With blocks above, so these texts replace the
        ' descriptions set there and are the ones displayed.
        Page_DataSourceMode_Extern.DescriptionText = "Wählen Sie den Quell-Modus für die zu prüfende Datenbank."
        Page_Filename.DescriptionText = "Geben Sie die Datei für die zu prüfende Datenbank an."
        Page_MBCS_Storage.DescriptionText = "Geben Sie die Zugangsdaten für den MultiBaseCS Online-Speicher an."
        Page_ImportDataBaseProperties.DescriptionText = "Übersicht über die zu prüfende Datenbank."
        Page_CheckItems.DescriptionText = "Wählen Sie einzelne Prüffunktionen aus."
        Page_DataSourceMode_Intern.DescriptionText = "Wählen Sie den Quell-Modus für die zu prüfenden Daten."
        Page_UserChecks.DescriptionText = "Fügen Sie bei Bedarf benutzerdefinierte Prüfungen hinzu."
        Page_CheckGroup.DescriptionText = "Wählen Sie den Prüfmodus für Ihre Prüfung."
        Page_UpdateData.DescriptionText = "Legen Sie fest, ob Daten in der zu prüfenden Datenbank angepasst werden sollen."
        Page_Properties.DescriptionText = "Wählen Sie weitere Prüffunktionen und deren Optionen aus."

        chkCheckRequiredFields.Text = "Auf nicht ausgefüllte Pflichtfelder der Anwendung prüfen"
        chkCheckInvalidRefListValues.Text = "Auf Verwendung ungültiger Referenzwerte prüfen"
        chkCheckInalidOrSynonymSpecies.Text = "Auf Verwendung ungültiger Arten oder von Synonymen prüfen"
        chkCheckInvalidBiometricData.Text = "Auf Verwendung ungültiger biometrischer Daten prüfen"
        ' The caption includes the name of the Bundesland configured in the application system, so
        ' the user sees which state the location check tests against.
        chkCheckLocationInBundesland.Text = "Auf Lage innerhalb des ausgewählten Bundeslandes prüfen (" & clsGlobalFunctions.GetBundeslandName(Me.Application.System.Bundesland) & ")"

        txtFile.IsReadOnly = True
        ' The wizard opens on the external data-source page.
        WizardControl.SeiteZeigen(Page_DataSourceMode_Extern)
        lstUserChecks.SortOrder = SortOrder.Ascending

        ' Registry values come back as strings and are implicitly converted to Boolean; numeric
        ' strings convert by value, so the default "0" yields False and "1" yields True.
        chkUseAllOrte.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseAllOrte", "0")
        chkCheckCompareDBArten.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBArten", "0")
        chkCheckCompareDBBeobachter.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachter", "0")
        chkCheckCompareDBBeobachtungen.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBBeobachtungen", "0")
        chkCheckCompareDBExtern.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckCompareDBExtern", "0")
        chkCheckFiles.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckFiles", "0")
        chkUpdateDataVerwendung.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateDataVerwendung", "0")
        chkUpdateDataVerwendungSensibleArten.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateDataVerwendungSensibleArten", "0")
        ' An empty saved folder falls back to the application's picture path.
        txtFilesFolder.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FilesFolder", "")
        If txtFilesFolder.Value.Trim() = "" Then
            txtFilesFolder.Value = Me.Application.Parameter.PicturePath.Value
        End If
        ' The folder box is editable only when the file check is enabled.
        txtFilesFolder.Enabled = chkCheckFiles.Checked
        ' The connection string is read with the protected getter. The text box shows the string
        ' as rebuilt by clsUDLData, while Tag keeps the stored, trimmed original.
        ConnStr = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "CheckCompareDBExternConnectionString", "", Nothing)
        If ConnStr.Trim() <> "" Then
            DBData = New clsUDLData()
            DBData.FromConnectionString(ConnStr.Trim())
            txtCheckCompareDBExtern.Value = DBData.ConnectionString(False, True)
            txtCheckCompareDBExtern.Tag = ConnStr.Trim()
        Else
            ' Without a saved string, both Value and Tag are set to empty, so later code finds a
            ' string in Tag rather than Nothing.
            txtCheckCompareDBExtern.Value = ""
            txtCheckCompareDBExtern.Tag = ""
        End If

        ' The combo must be filled first, because RefreshFormData reads txtCheckGroup.Value to
        ' decide where the check options come from.
        Call CheckCombo()
        Call RefreshFormData()
        Call RefreshDesign()
        Call RefreshList()

    End Sub
    ''' <summary>
    ''' Fills the check-group combo with the groups for the current Bundesland and selects the saved
    ''' group, falling back to "0".
    ''' </summary>
    Private Sub CheckCombo()
        Dim Bundesland As String = ""
        Dim DisplayNames As New List(Of String)()

        ' Despite the variable name, this holds the saved check-group ID, not a state.
        Bundesland = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckGroup", "0")
        '
        ' Referenzstring setzen, um zu prüfen, ob für das gespeicherte Bundesland eine Combobox vorliegt...
        If Not txtCheckGroup.Tag Is Nothing Then
            If Not Equals(txtCheckGroup.Tag, Application.System.Bundesland) Then
                Call txtCheckGroup.ClearDataTable()
            End If
        Else
            Call txtCheckGroup.ClearDataTable()
        End If
        If Bundesland.Trim() = "" Then
            Bundesland = "0"
        End If
        ' The table is rebuilt when it is empty or when the combo dataset is no longer cached.
        If txtCheckGroup.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.clsDataSetHelper_CheckGroup) Then
            DisplayNames.Clear()
            DisplayNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.clsDataSetHelper_CheckGroup))
            With txtCheckGroup
                .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Kombinationsfeld
                .OwnerForm = ParentForm
                ' The data table is filtered with "Bundesland=" plus the current state code.
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.clsDataSetHelper_CheckGroup, True, 0, clsEnums.eAddInType.Disabled, "Bundesland=" & Application.System.Bundesland, "Benutzerdefinierte Datenprüfung"), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.clsDataSetHelper_CheckGroup), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.clsDataSetHelper_CheckGroup), DisplayNames)
            End With
        End If
        If txtCheckGroup.MustRefresh Then
            Call txtCheckGroup.Refresh()
        End If
        ' Records which Bundesland this table belongs to, for the comparison on the next call.
        txtCheckGroup.Tag = Application.System.Bundesland
        ' The saved ID is selected only if it exists in the table. For example, a saved "12" that
        ' is not among the current state's groups becomes "0".
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtCheckGroup.DataTable, clsComboBoxDatasets.eComboDatasetTyp.clsDataSetHelper_CheckGroup, Bundesland) Then
            txtCheckGroup.Value = Bundesland
        Else
            txtCheckGroup.Value = "0"
        End If

    End Sub
    ''' <summary>
    ''' Sets the standard check boxes, the buffer value and _UserChecks from either the registry or
    ''' the selected check group.
    ''' </summary>
    Private Sub RefreshFormData()
        Dim Ergebnis As String = ""
        Dim Files() As String
        Dim DataValue() As String
        Dim UserCheck_s As clsUserCheck
        Dim UserChecks As clsUserChecks
        Dim UserCheckInList As Boolean = False
        Dim CheckGroupID As Long = 0
        '
        ' Benutzerdefinierte Datenprüfung...
        _UserChecks.Clear()
        _Check_OrtstypHabitat = False
        _Check_UGsWerkvertrag = False
        ' Group "0" means no stored group. Each check defaults to "1" (checked) unless the
        ' registry holds another value.
        If CStr(clsGlobalFunctions.NZ(txtCheckGroup.Value, "")) = "0" Then
            chkCheckUpdatedItems.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_UpdatedItems", "1")
            chkCheckLocationInBundesland.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_LocationInBundesland", "1")
            chkCheckInalidOrSynonymSpecies.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidOrSynonymSpecies", "1")
            chkCheckRequiredFields.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_RequiredFields", "1")
            chkCheckInvalidRefListValues.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidRefListValues", "1")
            chkCheckInvalidBiometricData.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_InvalidBiometricData", "1")

            ' The buffer is taken over only when numeric. CInt normalises it, so " 0500 " becomes
            ' "500". A non-numeric value leaves txtPuffer unchanged.
            Ergebnis = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Check_LocationInBundesland_Puffer", "1000")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ergebnis.Trim()) Then
                txtPuffer.Value = CStr(CInt(Ergebnis.Trim()))
            End If
            ' The setting is a '|'-separated list of XML file paths, and paths that do not exist
            ' are skipped.
            Ergebnis = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserCheck_Files", "")
            If Ergebnis.Trim <> "" Then
                Files = Ergebnis.Split("|"c)
                For Each Datei As String In Files
                    If Not System.IO.File.Exists(Datei) Then
                        Continue For
                    Else
                        UserChecks = New clsUserChecks()
                        If UserChecks.LoadFromXML(Datei.Trim) Then
                            ' If any check from this file has the same FileName (trimmed and
                            ' case-insensitive) as one already collected, the whole file is
                            ' skipped. For example, if "A.xml" is already present, a later file
                            ' containing "a.XML " adds nothing.
                            UserCheckInList = False
                            For Each UserCheck_inList As clsUserCheck In _UserChecks
                                For Each UserCheck_s In UserChecks.UserChecks
                                    If UserCheck_inList.FileName.Trim().ToLower() = UserCheck_s.FileName.Trim().ToLower() Then
                                        UserCheckInList = True
                                        Exit For
                                    End If
                                Next
                            Next
                            If UserCheckInList = False Then
                                For Each UserCheck_s In UserChecks.UserChecks
                                    _UserChecks.Add(UserCheck_s)
                                Next
                            End If
                        End If
                    End If
                Next
            End If
        Else
            ' For a stored group, all checks start unchecked and the buffer starts at 1000. Each
            ' non-deleted tblCheckItems row of the group then switches on the check matching its
            ' ID_CheckItemType.
            chkCheckUpdatedItems.Checked = False
            chkCheckLocationInBundesland.Checked = False
            chkCheckInalidOrSynonymSpecies.Checked = False
            chkCheckRequiredFields.Checked = False
            chkCheckInvalidRefListValues.Checked = False
            chkCheckInvalidBiometricData.Checked = False
            txtPuffer.Value = "1000"
            ' If the value does not parse, CheckGroupID stays 0.
            Long.TryParse(CStr(clsGlobalFunctions.NZ(txtCheckGroup.Value, "")), CheckGroupID)
            With Application.Database.GetDataset("SELECT * FROM tblCheckItems WHERE ID_CheckGroup=" & CheckGroupID.ToString() & " AND Flag_Deleted=0")
                For Each DR As DataRow In .Tables(0).Rows
                    Select Case CInt(clsGlobalFunctions.NZ(DR("ID_CheckItemType"), 0))
                        ' Type 1 matches but changes nothing.
                        Case 1
                        Case 2
                            chkCheckRequiredFields.Checked = True
                        Case 3
                            chkCheckUpdatedItems.Checked = True
                        Case 5
                            chkCheckInalidOrSynonymSpecies.Checked = True
                        Case 6
                            chkCheckInvalidRefListValues.Checked = True
                        Case 7
                            chkCheckInvalidBiometricData.Checked = True
                        ' Types 8 and 9 carry user checks as XML text. Empty or unloadable content
                        ' skips to the next row, and unlike the registry path, no duplicate check
                        ' is made here.
                        Case 8, 9
                            Ergebnis = clsGlobalFunctions.NZ(DR("XMLValue"), "")
                            If Ergebnis.Trim() = "" Then Continue For
                            UserChecks = New clsUserChecks()
                            If Not UserChecks.LoadFromXMLContent(Ergebnis, "") Then Continue For
                            For Each UserCheck_s In UserChecks.UserChecks
                                _UserChecks.Add(UserCheck_s)
                            Next
                        ' DataValue is a '|'-separated list of "key:value" pairs, and only the key
                        ' "puffer" (case-insensitive) is used. For example, "Puffer:2500|x:1" sets
                        ' txtPuffer to "2500" when IsNumber accepts it.
                        Case 4
                            Ergebnis = clsGlobalFunctions.NZ(DR("DataValue"), "")
                            If Ergebnis.Trim() <> "" Then
                                Files = Ergebnis.Split("|"c)
                                For Each Value As String In Files
                                    If Value.Trim() = "" Then Continue For
                                    DataValue = Value.Split(":"c)
                                    If DataValue.Length > 1 Then
                                        Select Case DataValue(0).Trim().ToLower()
                                            Case "Puffer".ToLower()
                                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataValue(1)) Then
                                                    txtPuffer.Value = DataValue(1)
                                                End If
                                        End Select
                                    End If
                                Next
                            End If
                            ' A type-4 row enables the location check even when DataValue is
                            ' empty.
                            chkCheckLocationInBundesland.Checked = True
                    End Select
                Next
                ' Continue For inside the loop only moves to the next row, so the dataset is
                ' disposed after every row is processed.
                .Dispose()
            End With
        End If

    End Sub
    ''' <summary>
    ''' Returns an empty string when the access code exists and, where the storage has a password,
    ''' that password matches. Otherwise it returns the German error message.
    ''' </summary>
    Private Function CheckOnlineStorage() As String
        If Not Storage.ExistStorage(txt_ID_Storage.Text.Trim()) Then
            Return "Der eingegebene Zugangscode ist nicht gültig."
        Else
            ' The password is checked only for storages that have one; a storage without one
            ' passes on the access code alone.
            If Storage.HasPassword(txt_ID_Storage.Text.Trim) Then
                If Not Storage.CheckPassword(txt_ID_Storage.Text.Trim, txt_Storage_Password.Text.Trim) Then
                    Return "Das eingegebene Kennwort ist ungültig."
                End If
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Refreshes the database properties only when the selected external source is ready, and keeps
    ''' an MDB connection open only for the duration of that refresh.
    ''' </summary>
    Private Sub RefreshImportDBData()
        Select Case DatasourceModus_Extern
            Case clsEnums.eMBCEDataSourceModus.MDB
                ' MDB mode requires both the database object and its OLEDB connection, and opens
                ' the connection here.
                If DataBase Is Nothing Then Exit Sub
                If DataBase.OLEDBConnection Is Nothing Then Exit Sub
                Call DataBase.OpenConnection()

            Case clsEnums.eMBCEDataSourceModus.Dataset
                ' Dataset mode proceeds only when the dataset is named "MultiBaseCS_Datenbank"
                ' (case-insensitive).
                If Dataset.DataSetName.Trim.ToLower() <> "MultiBaseCS_Datenbank".ToLower() Then Exit Sub

            Case clsEnums.eMBCEDataSourceModus.MultiBaseCSStorage_ID_Storage
                ' Storage mode needs a non-empty storage ID.
                If MBCSStorage_ID_Storage.Trim() = "" Then Exit Sub

        End Select

        ' The wait cursor is shown only while RefreshDataBaseProperties runs.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        Call RefreshDataBaseProperties()

        UseWaitCursor = False
        Cursor = Cursors.Default

        ' Only MDB mode closes the connection, matching the open above; the other modes opened
        ' nothing.
        Select Case DatasourceModus_Extern
            Case clsEnums.eMBCEDataSourceModus.MDB
                Call DataBase.CloseConnection()

        End Select
    End Sub

End Class
End Namespace
