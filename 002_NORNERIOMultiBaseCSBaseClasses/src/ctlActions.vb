' Provides a settings panel that shows one clsActions object in form controls and writes edits
' back to it, along with two application parameters (picture folder and background file sync).
' LoadData first fills the fixed lists, then copies the stored settings into the controls; each
' step runs only once per instance. While code fills controls, _NoToDo blocks the change handlers
' so that loading neither marks the panel dirty nor writes half-filled values back. After loading,
' any control change copies every control value into clsActions and sets HasChanged, and Store
' saves only when that flag is set. Application must be set before LoadData, because ReadSettings
' returns False without it and the handlers use the clsActions object that the setter creates.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports DotSpatial.Data

''' <summary>
''' User control whose state lives in _ActionSettings. The controls only mirror it, and two change
''' handlers plus CheckControls keep the two in step.
''' </summary>
Public Class ctlActions

#Region "Properties"

    Private _App As clsApplication
    ''' <summary>
    ''' Setting the application also wires the settings object to it. The first assignment creates a
    ''' clsActions for that application, and later assignments re-point the same object, so values
    ''' already edited stay in it.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            If _ActionSettings Is Nothing Then
                _ActionSettings = New clsActions(_App)
            Else
                _ActionSettings.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until Application is first set. ReadSettings, Store and every change handler
    ''' dereference it without a check.
    ''' </summary>
    Private _ActionSettings As clsActions = Nothing

    ''' <summary>
    ''' Dirty flag. It is set only by user-driven handler runs, and the loading methods save and
    ''' restore it so that filling controls does not change it.
    ''' </summary>
    Private _HasChanged As Boolean = False
    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

#End Region

#Region "Private Properties"

    ''' <summary>
    ''' True while code assigns control values. The change handlers then skip writing to
    ''' _ActionSettings and leave the dirty flag alone.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Makes FillCombos run only once, so repeated LoadData calls do not rebuild the fixed lists or
    ''' reset their values.
    ''' </summary>
    Private _IsLoadet As Boolean = False
    ''' <summary>
    ''' Makes ReadSettings copy settings into the controls only on its first successful run. Later
    ''' calls return True without re-reading.
    ''' </summary>
    Private _ReadSettings As Boolean = False

#End Region

#Region "Public Events"

    Public Event ResetMessages()

#End Region

#Region "Constructor"

    Public Sub New(Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Assigned through the property rather than the field so that the setter creates
        ' _ActionSettings before any handler can fire.
        Me.Application = Application
    End Sub

#End Region

#Region "Geerbte Methoden"

    ''' <summary>
    ''' FillCombos must run before ReadSettings, because ReadSettings assigns values that must match
    ''' the list items FillCombos creates. The result is that of ReadSettings.
    ''' </summary>
    Public Function LoadData() As Boolean
        FillCombos()
        Return ReadSettings()
    End Function

    ''' <summary>
    ''' Saves nothing unless a handler has marked a change since construction, so opening and
    ''' closing the panel without edits causes no write.
    ''' </summary>
    Public Sub Store()
        If _HasChanged = False Then Exit Sub
        _ActionSettings.Store()
    End Sub

#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' Copies stored settings and parameters into the controls. The local HasChanged keeps the
    ''' dirty flag as it was on entry and puts it back at the end, so the value assignments below,
    ''' which raise change events, leave it unchanged.
    ''' </summary>
    Private Function ReadSettings() As Boolean
        Dim HasChanged As Boolean = False
        Dim Spalten As New List(Of String)

        ' The guard order means a call without an application returns False and leaves
        ' _ReadSettings unset, so a later call can still load.
        If _ReadSettings Then Return True
        If _App Is Nothing Then Return False

        ' Turn off the handlers' write-back before the first control assignment.
        _NoToDo = True
        HasChanged = _HasChanged

        chkDefaultBeobachter.Checked = _ActionSettings.UseDefaultBeobachter
        chkDefaultHerkunft.Checked = _ActionSettings.UseDefaultHerkunft
        chkDefaultBestimmer.Checked = _ActionSettings.UseDefaultBestimmer
        chkDefaultQuelle.Checked = _ActionSettings.UseDefaultQuelle
        chkDefaultFlagService.Checked = _ActionSettings.UseDefaultFlagService

        ' A blank stored GUID is replaced by Guid.Empty formatted through FormatGUID_Std, so the
        ' combo always gets a GUID-formatted value.
        Dim strGUID As String = _ActionSettings.GUID_DefaultBeobachter
        If strGUID.Trim = "" Then strGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        ' Build a fresh data table when the combo has none or the shared Beobachter dataset is not
        ' cached. Otherwise keep the existing table and only clear its values through
        ' ComboBoxDatasets.
        If cboDefaultBeobachter.DataTable Is Nothing Or Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then
            Spalten.Clear()
            Spalten.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
            With cboDefaultBeobachter
                .Type = FilterTextBox.eType.Dropdown
                .OwnerForm = Me.ParentForm
                .AddDataTable(Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                     Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                     Me.Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                     Spalten)
                .IsShowAllIfOnlyOneLeft = True
            End With
        Else
            Me.Application.NetObjects.ComboBoxDatasets.ClearValues(cboDefaultBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End If
        ' Refresh only when the control reports it needs it, and before assigning Value, so the
        ' value can match an item in the loaded table.
        If cboDefaultBeobachter.MustRefresh Then cboDefaultBeobachter.Refresh()
        cboDefaultBeobachter.Value = strGUID

        strGUID = _ActionSettings.GUID_DefaultBestimmer
        If strGUID.Trim = "" Then strGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        ' Uses the Beobachter dataset type, the same list as cboDefaultBeobachter, for its table,
        ' display member, value member and cache test.
        If cboDefaultBestimmer.DataTable Is Nothing Or Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then
            Spalten.Clear()
            Spalten.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
            With cboDefaultBestimmer
                .Type = FilterTextBox.eType.Dropdown
                .OwnerForm = Me.ParentForm
                .AddDataTable(Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                     Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                     Me.Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                     Spalten)
                .IsShowAllIfOnlyOneLeft = True
            End With
        Else
            Me.Application.NetObjects.ComboBoxDatasets.ClearValues(cboDefaultBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End If
        If cboDefaultBestimmer.MustRefresh Then cboDefaultBestimmer.Refresh()
        cboDefaultBestimmer.Value = strGUID

        strGUID = _ActionSettings.GUID_DefaultHerkunft
        If strGUID.Trim = "" Then strGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        If cboDefaultHerkunft.DataTable Is Nothing Or Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft) = False Then
            Spalten.Clear()
            Spalten.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
            With cboDefaultHerkunft
                .Type = FilterTextBox.eType.Dropdown
                .OwnerForm = Me.ParentForm
                .AddDataTable(Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                     Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                     Me.Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                     Spalten)
                .IsShowAllIfOnlyOneLeft = True
            End With
        Else
            Me.Application.NetObjects.ComboBoxDatasets.ClearValues(cboDefaultHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        End If
        If cboDefaultHerkunft.MustRefresh Then cboDefaultHerkunft.Refresh()
        cboDefaultHerkunft.Value = strGUID

        ' These assignments depend on FillCombos having built the FlagService, PictureFormat and
        ' ShapeInfoStandardField lists, which LoadData guarantees by calling it first.
        txtDefaultQuelle.Value = _ActionSettings.DefaultQuelle
        cboDefaultFlagService.Value = _ActionSettings.DefaultFlagService
        cboPictureFormat.Value = _ActionSettings.PictureExtension
        txtMaxPictureHeight.Value = _ActionSettings.MaxPictureHeight
        txtMaxPictureWidth.Value = _ActionSettings.MaxPictureWidth

        ' Assigning the shape file path raises txtShapeFile.ValueChanged, which reloads the field
        ' list from the file. Because that handler is not blocked by _NoToDo, cboShapeField is
        ' refilled at this point before its value is set on the next line.
        txtShapeFile.Value = _ActionSettings.ShapeInfoFilePath
        cboShapeField.Value = _ActionSettings.ShapeInfoField
        cboShapeInfoStandardField.Value = _ActionSettings.ShapeInfoStdField

        ' Re-read parameters so PicturePath and SyncFilesInBackground reflect their current
        ' sources before they are shown.
        Application.Parameter.ReadParameters()
        txtPfad.Value = Application.Parameter.PicturePath.Value

        ' After trimming, only "1", "true", "True" and "TRUE" tick the box. For example " 1 "
        ' gives checked, and "yes", "0" or "" give unchecked.
        Select Case Application.Parameter.SyncFilesInBackground.Value.Trim
            Case "1", "true", "True", "TRUE"
                chkSyncFilesInBackground.Checked = True
            Case Else
                chkSyncFilesInBackground.Checked = False
        End Select
        ' A value taken from an admin INI entry or a parameter value cannot be changed here, so
        ' the checkbox is disabled for those two source types and enabled for every other source.
        Select Case Application.Parameter.SyncFilesInBackground.SourceType
            Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue, clsApplication_Parameter.eApplicationParameterType.ParameterValue
                chkSyncFilesInBackground.Enabled = False
            Case Else
                chkSyncFilesInBackground.Enabled = True
        End Select

        _HasChanged = HasChanged
        _NoToDo = False
        _ReadSettings = True
        Return True
    End Function

    ''' <summary>
    ''' Writes all six checkbox states back, not just the one that changed, so _ActionSettings
    ''' always matches the whole group. CheckControls runs even while _NoToDo is set, so read-only
    ''' states follow the checkboxes during loading too.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkDefaultBeobachter.CheckedChanged, chkDefaultBestimmer.CheckedChanged, chkDefaultHerkunft.CheckedChanged, chkDefaultQuelle.CheckedChanged, chkDefaultFlagService.CheckedChanged, chkSyncFilesInBackground.CheckedChanged
        If Not _NoToDo Then
            _HasChanged = True

            _ActionSettings.UseDefaultBeobachter = chkDefaultBeobachter.Checked
            _ActionSettings.UseDefaultHerkunft = chkDefaultHerkunft.Checked
            _ActionSettings.UseDefaultBestimmer = chkDefaultBestimmer.Checked
            _ActionSettings.UseDefaultQuelle = chkDefaultQuelle.Checked
            _ActionSettings.UseDefaultFlagService = chkDefaultFlagService.Checked

            _ActionSettings.IsSyncFilesInBackground = chkSyncFilesInBackground.Checked
        End If

        ' Lets pending UI messages run before the dependent controls' read-only states are
        ' updated.
        System.Windows.Forms.Application.DoEvents()
        CheckControls()
    End Sub

    Private Sub txtPfad_ButtonClick() Handles txtPfad.ButtonClick
        Dim frmDialog As FolderBrowserDialog = Nothing
        Dim Pfad As String = ""

        ' The picture folder is editable only when its source is neither an admin INI value nor a
        ' database parameter. In those two cases only a message is shown.
        Select Case Application.Parameter.PicturePath.SourceType
            Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue
                MessageBox.Show("Das Dokumentenverzeichnis wird durch Einstellungen in der Ini-Datei festgelegt." & ControlChars.NewLine & ControlChars.NewLine &
                                  "Sie können diese Einstellung hier nicht verändern.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case clsApplication_Parameter.eApplicationParameterType.ParameterValue
                MessageBox.Show("Das Dokumentenverzeichnis wird durch Einstellungen in der Datenbank festgelegt." & ControlChars.NewLine & ControlChars.NewLine &
                                  "Sie können diese Einstellung hier nicht verändern.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else
                frmDialog = New FolderBrowserDialog

                With frmDialog
                    .SelectedPath = txtPfad.Value
                    .ShowNewFolderButton = True
                End With

                ' If the dialog fails with the preset path, it is reopened with no preselection. A
                ' cancel in either attempt leaves txtPfad unchanged.
                Try
                    If frmDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Catch ex As Exception
                    frmDialog.SelectedPath = ""
                    If frmDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                End Try

                With frmDialog
                    Pfad = .SelectedPath
                    If Pfad = "" Then Exit Sub
                End With

                ' Only an existing directory is accepted. Setting txtPfad then raises
                ' ValueChanged, which stores it in PicturePath.
                If System.IO.Directory.Exists(Pfad) = False Then Exit Sub
                txtPfad.Value = Pfad

        End Select
    End Sub

    ''' <summary>
    ''' Shared handler for every value control. It copies all values into _ActionSettings at once,
    ''' so the order in which controls change does not matter.
    ''' </summary>
    Private Sub ValueChanged() Handles cboDefaultBeobachter.ValueChanged, cboDefaultBestimmer.ValueChanged, cboDefaultHerkunft.ValueChanged,
        cboDefaultFlagService.ValueChanged, txtPfad.ValueChanged, txtMaxPictureHeight.ValueChanged, txtMaxPictureWidth.ValueChanged, cboPictureFormat.ValueChanged,
        cboShapeField.ValueChanged, txtDefaultQuelle.ValueChanged, cboShapeInfoStandardField.ValueChanged, txtShapeFile.ValueChanged
        If _NoToDo Then Exit Sub

        _HasChanged = True

        _ActionSettings.GUID_DefaultBeobachter = cboDefaultBeobachter.Value
        _ActionSettings.GUID_DefaultHerkunft = cboDefaultHerkunft.Value
        _ActionSettings.GUID_DefaultBestimmer = cboDefaultBestimmer.Value
        _ActionSettings.DefaultQuelle = txtDefaultQuelle.Value
        _ActionSettings.DefaultFlagService = cboDefaultFlagService.Value
        _ActionSettings.PicturePath = txtPfad.Value
        ' Non-numeric sizes are stored as 0. For example, "800" stores 800, while "" or "abc"
        ' store 0.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMaxPictureWidth.Value) Then
            _ActionSettings.MaxPictureWidth = CInt(txtMaxPictureWidth.Value)
        Else
            _ActionSettings.MaxPictureWidth = 0
        End If
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMaxPictureHeight.Value) Then
            _ActionSettings.MaxPictureHeight = CInt(txtMaxPictureHeight.Value)
        Else
            _ActionSettings.MaxPictureHeight = 0
        End If
        _ActionSettings.PictureExtension = cboPictureFormat.Value
        _ActionSettings.ShapeInfoField = cboShapeField.Value
        _ActionSettings.ShapeInfoFilePath = txtShapeFile.Value
        ' The combo value is the item key from FillCombos (1, 2 or 3) as text, converted to
        ' Integer and then to eShapeInfoStdField. For example, choosing "Merkmal" gives value "3"
        ' and enum value 3.
        _ActionSettings.ShapeInfoStdField = CType(CInt(cboShapeInfoStandardField.Value), clsEnums.eShapeInfoStdField)
    End Sub

    ''' <summary>
    ''' Builds the three lists whose values ReadSettings later assigns, and saves and restores the
    ''' dirty flag around the build in the same way.
    ''' </summary>
    Private Function FillCombos() As Boolean
        If _IsLoadet Then Return True

        Dim HasChanged As Boolean = False
        _NoToDo = True
        HasChanged = _HasChanged

        'Standartwert für den Status bei der Synchronisierung eintragen
        With cboDefaultFlagService
            .Clear()
            .IsSorted = False
            .AddItem(True, "Synchronisieren", "", Nothing)
            .AddItem(False, "Nicht Synchronisieren", "", Nothing)
            ' The item keys are the Booleans True and False, so the default value is the string
            ' form of False.
            .Value = CStr(False)
        End With
        With cboPictureFormat
            .Clear()
            .IsSorted = True
            ' "Auto" is a real key in this list, while the initial Value is an empty string.
            .AddItem("Auto", "- Keine Auswahl -", "", Nothing)
            .AddItem(".jpg", "JPEG File Interchange Format (*.jpg)", "", Nothing)
            .AddItem(".png", "Portable Network Graphics (*.png)", "", Nothing)
            .AddItem(".tif", "Tagged Image File Format (*.tif)", "", Nothing)
            .AddItem(".gif", "Graphics Interchange Format (*.gif)", "", Nothing)
            .Value = ""
        End With
        With cboShapeInfoStandardField
            .Clear()
            .IsSorted = False
            ' Items are unsorted, so they show in the order 1, 3, 2. The default key 1 is set as
            ' the string "1", matching the CStr/CInt round trip in ValueChanged.
            .AddItem(1, "kein Standardwert", "", Nothing)
            .AddItem(3, "Merkmal", "", Nothing)
            .AddItem(2, "Region", "", Nothing)

            .Value = CStr(1)
        End With

        ' Applies the initial read-only states before the handlers are enabled again.
        CheckControls()
        System.Windows.Forms.Application.DoEvents()

        _NoToDo = False
        _IsLoadet = True
        _HasChanged = HasChanged
        Return True
    End Function

    ''' <summary>
    ''' After confirmation, removes the stored "don't show again" choices: the MsgBoxes subkey under
    ''' the VB program settings key named by the application title, and five named values under the
    ''' Explorer key. It also clears one tag flag. The button is then disabled so the reset cannot
    ''' be triggered twice from this panel.
    ''' </summary>
    Private Sub ResetMsg(sender As Object, e As EventArgs) Handles cmdResetMsg.Click
        Dim Result As MsgBoxResult
        Const strMsgDontShowMeThisDialogAgain As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\DontShowMeThisDialogAgain"

        Result = MessageBox.Show("Möchten Sie die Einstellungen für alle nicht mehr angezeigten Meldungen zurücksetzen?", Application.Version.AppTitle,
                                  MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If Result <> MsgBoxResult.Ok Then Exit Sub

        cmdResetMsg.Enabled = False

        _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\VB and VBA Program Settings\" & Application.Version.AppTitle, "MsgBoxes")
        _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, strMsgDontShowMeThisDialogAgain, "MultiBaseCS_Exit")
        _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, strMsgDontShowMeThisDialogAgain, "MultiBaseCS_InfoBundesland")
        _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, strMsgDontShowMeThisDialogAgain, "MultiBaseCS_KeinePunkteInDerKarte")
        _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, strMsgDontShowMeThisDialogAgain, "MultiBaseCS_DisableLiveProjection")
        _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, strMsgDontShowMeThisDialogAgain, "MultiBaseCS_MissingSystemComponents")

        _App.Tags.BeobachtungenList_ShowInfo_SubQuery = False

    End Sub

    ''' <summary>
    ''' Each default field is editable only while its checkbox is ticked. The picture path and shape
    ''' file are always read-only as text, so they change only through their button dialogs, which
    ''' validate the choice.
    ''' </summary>
    Private Sub CheckControls()
        cboDefaultBeobachter.IsReadOnly = Not chkDefaultBeobachter.Checked
        cboDefaultHerkunft.IsReadOnly = Not chkDefaultHerkunft.Checked
        cboDefaultBestimmer.IsReadOnly = Not chkDefaultBestimmer.Checked
        txtDefaultQuelle.IsReadOnly = Not chkDefaultQuelle.Checked
        cboDefaultFlagService.IsReadOnly = Not chkDefaultFlagService.Checked
        cboDefaultFlagService.TextReadOnlyColor = Color.FromKnownColor(KnownColor.Black)
        txtPfad.IsReadOnly = True
        txtShapeFile.IsReadOnly = True
    End Sub

    ''' <summary>
    ''' Reloads the shared combo datasets with type auto. Combos already filled in ReadSettings are
    ''' not rebuilt here.
    ''' </summary>
    Private Sub cmdResetComboBoxLists_Click(sender As Object, e As EventArgs) Handles cmdResetComboBoxLists.Click
        Dim Result As MsgBoxResult

        Result = MessageBox.Show("Möchten Sie die Auswahllisten zurücksetzen?", Application.Version.AppTitle,
                                  MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        If Result <> MsgBoxResult.Ok Then Exit Sub

        If _App Is Nothing Then Exit Sub

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.auto)
    End Sub

    ''' <summary>
    ''' Accepts a shape file only if it opens, has polygon features and yields a coordinate system
    ''' with a nonzero EPSG. Only then is txtShapeFile set, which raises both ValueChanged handlers
    ''' that store the path and load its fields.
    ''' </summary>
    Private Sub txtShapeField_ButtonClick(Sender As Object) Handles txtShapeFile.ButtonClick
        Dim Shape As Shapefile = Nothing
        Dim OpenDialog As New OpenFileDialog
        Dim CoordinateSystem As NORNERIO.Standard.GIS.clsCoordinateSystem
        Dim Pfad As String = ""
        Dim File As System.IO.FileInfo

        Using OpenDialog
        With OpenDialog
            .Filter = "ESRI-Shapedateien (*.shp)|*.shp"
            .FilterIndex = 2

            ' Starts the dialog in the folder of the stored shape file, or with no initial
            ' directory when none is stored.
            Pfad = _ActionSettings.ShapeInfoFilePath

            If Pfad <> "" Then
                File = New System.IO.FileInfo(Pfad)
                Pfad = File.DirectoryName
            End If

            .InitialDirectory = Pfad
            .Title = "Polygon-Shapedatei auswählen"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.*"

            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Pfad = .FileName
            If Pfad = "" Then Exit Sub
        End With
        End Using

        If System.IO.File.Exists(Pfad) = False Then Exit Sub

        Shape = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(Pfad)
        If Shape Is Nothing Then
            MessageBox.Show("Die angegebene Shape-Datei kann nicht verwendet werden." & ControlChars.NewLine & ControlChars.NewLine &
            "Bitte wählen Sie eine Polygon-Shapedatei aus.",
            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Shape.FeatureType <> FeatureType.Polygon Then
            Shape.Close()
            Shape.Dispose()
            MessageBox.Show("Die angegebene Shape-Datei kann nicht verwendet werden." & ControlChars.NewLine & ControlChars.NewLine &
            "Bitte wählen Sie eine Polygon-Shapedatei aus.",
            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        CoordinateSystem = New NORNERIO.Standard.GIS.clsCoordinateSystem
        CoordinateSystem.FromESRIPRJFile(Pfad)
        ' An EPSG code of 0 counts as having no usable projection.
        If CoordinateSystem.EPSG = 0 Then
            Shape.Close()
            Shape.Dispose()
            MessageBox.Show("Die angegebene Shape-Datei kann nicht verwendet werden." & ControlChars.NewLine & ControlChars.NewLine &
            "Bitte wählen Sie eine Shapedatei mit einem gültigen Projektionssystem aus.",
            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Closes the file and forces a collection before the path is assigned, so the ValueChanged
        ' handler below can reopen the same file.
        Shape.Close()
        Shape = Nothing
        GC.Collect()
        txtShapeFile.Value = Pfad

    End Sub

    ''' <summary>
    ''' Rebuilds the shape field list from the file's attribute columns. Each column name is used as
    ''' both item value and text. Clearing first means a missing or unreadable file leaves the list
    ''' empty.
    ''' </summary>
    Private Sub txtShapeField_ValueChanged(Sender As Object) Handles txtShapeFile.ValueChanged
        Dim shapeFileData As Shapefile
        Dim col As DataColumn

        cboShapeField.Clear()

        If System.IO.File.Exists(txtShapeFile.Value) = False Then Exit Sub

        shapeFileData = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(txtShapeFile.Value)
        If shapeFileData Is Nothing Then Exit Sub

        With shapeFileData.DataTable
            For Each col In .Columns
                cboShapeField.AddItem(col.ColumnName, col.ColumnName, "", Nothing)
            Next
        End With
        cboShapeField.Refresh()

        If shapeFileData Is Nothing Then Exit Sub
        shapeFileData.Close()

        shapeFileData.Dispose()
        shapeFileData = Nothing
        GC.Collect()

    End Sub

    'Wheelscrolling im MainPanel hinzufügen
    Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
        ' AutoScrollPosition reads back as negative offsets but is set with positive ones, hence
        ' the sign flips. For example, 300 pixels down reads Y = -300, and a wheel step down
        ' (Delta -120) gives 300 + 120 = 420.
        Dim currentScrollPosition As Point = GroupPanel.AutoScrollPosition
        currentScrollPosition.X = -currentScrollPosition.X
        currentScrollPosition.Y = -currentScrollPosition.Y - e.Delta
        GroupPanel.AutoScrollPosition = currentScrollPosition
    End Sub

    ' Für das Wheelscrolling muss das GroupPanel ausgewählt sein
    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Selection happens only when the control becomes visible, not when it is hidden.
        If Me.Visible = True Then
            GroupPanel.Select()
        End If
    End Sub

#End Region

End Class
