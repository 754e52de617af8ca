' Shows and edits action defaults, picture size and format limits, the picture folder, background
' file sync and the polygon shape file used for shape information. Values come from a clsActions
' object: ReadSettings copies them into the controls, the change handlers write edits back, and
' Store persists them. LoadData must run first, because it creates or rebinds that object, fills
' the fixed lists once and then reads the settings once. While Laedt is True the handlers do not
' write back, so loading the controls does not count as a user edit. Pruefen checks the two
' picture dimension fields before saving.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.DevEx.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
    Public Class ctlActions

        ''' <summary>
        ''' Created by the first LoadData call and reused by later ones. The change handlers and
        ''' Store write into it without checking for Nothing, so they rely on LoadData having run
        ''' with a non-Nothing App.
        ''' </summary>
        Private _ActionSettings As clsActions = Nothing

        ''' <summary>
        ''' Set once FillCombos has filled the fixed lists. Later calls return at once, so the item
        ''' lists and their initial values are not rebuilt over the user's choices.
        ''' </summary>
        Private _IsLoadet As Boolean = False
        ''' <summary>
        ''' Set at the end of the first complete ReadSettings. It stops the controls from being
        ''' reloaded over pending edits, and Pruefen skips validation until it is True.
        ''' </summary>
        Private _ReadSettings As Boolean = False

        Public Sub New()

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        End Sub

        ''' <summary>
        ''' Chains to the designer constructor first, so all controls exist before the application
        ''' object is assigned.
        ''' </summary>
        Public Sub New(Application As clsApplication)
            Me.New()
            Me.Application = Application

        End Sub

        Public Overrides ReadOnly Property Titel As String
            Get
                Return "Aktionen & Pfadangaben"
            End Get
        End Property

        Public Overrides ReadOnly Property Symbol As eIcons32
            Get
                Return eIcons32.Pfeile_Besen
            End Get
        End Property

        Public Overrides ReadOnly Property Hilfekapitel As eHelpContext
            Get
                Return eHelpContext.Optionen_Aktionen
            End Get
        End Property

        Protected Overrides ReadOnly Property LaedtBeimZuweisen As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Returns without doing anything while App is Nothing. A later call reuses the existing
        ''' settings object and only points it at the current App.
        ''' </summary>
        Public Overrides Sub LoadData()
            If App Is Nothing Then Return

            If _ActionSettings Is Nothing Then
                _ActionSettings = New clsActions(App)
            Else
                _ActionSettings.Application = App
            End If

            ' Limits typing in the dimension fields to digits. Bildmass and Pruefen still handle
            ' negative or non-numeric text that arrives by other means.
            txtMaxPictureWidth.AllowedChars = "0123456789"
            txtMaxPictureHeight.AllowedChars = "0123456789"

            ' FillCombos runs before ReadSettings so the flag, picture format and standard-field
            ' lists already hold the items that the stored values select.
            FillCombos()
            ReadSettings()
        End Sub

        ''' <summary>
        ''' Does nothing when nothing has been marked as changed. After storing, VergissAenderung is
        ''' called, so a repeated Store with no new edit does not persist again.
        ''' </summary>
        Public Overrides Sub [Store]()
            If _ActionSettings Is Nothing Then Return

            If Not HasChanged Then Return
            _ActionSettings.Store()
            VergissAenderung()
        End Sub

        ''' <summary>
        ''' Returns False only when App is Nothing, and True on the first full read and on every
        ''' later call. Laedt stays True while the controls are filled, so the handlers do not write
        ''' the loaded values back or mark a change.
        ''' </summary>
        Private Function ReadSettings() As Boolean
            Dim tWerte As New List(Of String)

            If _ReadSettings Then Return True
            If App Is Nothing Then Return False

            Laedt = True

            'Voreinstellungen
            chkDefaultBeobachter.Checked = _ActionSettings.UseDefaultBeobachter
            chkDefaultHerkunft.Checked = _ActionSettings.UseDefaultHerkunft
            chkDefaultBestimmer.Checked = _ActionSettings.UseDefaultBestimmer
            chkDefaultQuelle.Checked = _ActionSettings.UseDefaultQuelle
            chkDefaultFlagService.Checked = _ActionSettings.UseDefaultFlagService

            'Erfassungsstandardwerte
            Dim tGUID As String = _ActionSettings.GUID_DefaultBeobachter
            ' A blank stored GUID is replaced by the empty GUID in FormatGUID_Std's form, so the
            ' combo always receives a GUID-shaped value.
            If (tGUID.Trim = "") Then
                tGUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std((Guid.Empty.ToString))
            End If

            ' The data table is built only when the combo has none or the observer dataset is not
            ' in the cache; otherwise the existing table's values are cleared through ClearValues.
            ' Or evaluates both operands, so InCache is queried even when DataTable is Nothing.
            If ((cboDefaultBeobachter.DataTable Is Nothing) Or (Not Me.App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))) Then
                ' tWerte is shared by all three combos, so it is cleared before this combo's
                ' display member is added as its only entry.
                tWerte.Clear()
                tWerte.Add(Me.App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With cboDefaultBeobachter
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                                  App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                  App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), tWerte)
                End With
            Else
                Me.App.NetObjects.ComboBoxDatasets.ClearValues(cboDefaultBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If
            ' Refresh runs only when the combo reports that it needs one, for example after a new
            ' data table was attached.
            If (cboDefaultBeobachter.MustRefresh) Then cboDefaultBeobachter.Refresh()
            cboDefaultBeobachter.Value = tGUID

            tGUID = _ActionSettings.GUID_DefaultBestimmer
            If (tGUID.Trim = "") Then
                tGUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std((Guid.Empty.ToString))
            End If
            ' The determiner combo is built from the same Beobachter dataset type as the observer
            ' combo, so both offer the same list.
            If ((cboDefaultBestimmer.DataTable Is Nothing) Or (Not Me.App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))) Then
                tWerte.Clear()
                tWerte.Add(Me.App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With cboDefaultBestimmer
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.Unbekannt, "", ""),
                                  App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter),
                                  App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), tWerte)
                End With
            Else
                Me.App.NetObjects.ComboBoxDatasets.ClearValues(cboDefaultBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If
            If (cboDefaultBestimmer.MustRefresh) Then cboDefaultBestimmer.Refresh()
            cboDefaultBestimmer.Value = tGUID

            tGUID = _ActionSettings.GUID_DefaultHerkunft
            If (tGUID.Trim = "") Then
                tGUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std((Guid.Empty.ToString))
            End If
            If ((cboDefaultHerkunft.DataTable Is Nothing) Or (Not Me.App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))) Then
                tWerte.Clear()
                tWerte.Add(Me.App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                With cboDefaultHerkunft
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), tWerte)
                End With
            Else
                Me.App.NetObjects.ComboBoxDatasets.ClearValues(cboDefaultHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If
            If (cboDefaultHerkunft.MustRefresh) Then cboDefaultHerkunft.Refresh()
            cboDefaultHerkunft.Value = tGUID

            txtDefaultQuelle.Value = _ActionSettings.DefaultQuelle
            cboDefaultFlagService.Value = _ActionSettings.DefaultFlagService

            cboPictureFormat.Value = _ActionSettings.PictureExtension
            ' The stored dimensions are shown as text; a stored 0 appears as "0", which Bildmass
            ' and Pruefen treat as a valid non-negative size.
            txtMaxPictureHeight.Value = CStr(_ActionSettings.MaxPictureHeight)
            txtMaxPictureWidth.Value = CStr(_ActionSettings.MaxPictureWidth)
            ' The shape file is set before the field, because the txtShapeFile.ValueChanged
            ' handler (which has no Laedt check) fills cboShapeField's list from the file. The
            ' stored field name can then be selected in the next line.
            txtShapeFile.Value = _ActionSettings.ShapeInfoFilePath
            cboShapeField.Value = _ActionSettings.ShapeInfoField
            ' The enum is converted to a string to match how FillCombos sets this combo's initial
            ' value, CStr(1).
            cboShapeInfoStandardField.Value = CStr(_ActionSettings.ShapeInfoStdField)

            ' Parameters are re-read so the picture path and sync flag shown below reflect their
            ' current sources.
            Application.Parameter.ReadParameters()

            'Pfad
            txtPfad.Value = Application.Parameter.PicturePath.Value

            'Hintergrundsynchronisation
            Select Case Application.Parameter.SyncFilesInBackground.Value.Trim
                ' Only the exact text "1", after trimming, checks the box. "true", an empty value
                ' or any other text leaves it unchecked.
                Case "1"
                    chkSyncFilesInBackground.Checked = True
                Case Else
                    chkSyncFilesInBackground.Checked = False
            End Select
            Select Case Application.Parameter.SyncFilesInBackground.SourceType
                ' When the sync flag comes from an administrator value in the ini file or the
                ' registry, the box is disabled so the user cannot override it here.
                Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue, clsApplication_Parameter.eApplicationParameterType.RegistryAdminValue
                    chkSyncFilesInBackground.Enabled = False
                Case Else
                    chkSyncFilesInBackground.Enabled = True
            End Select

            ' Laedt is cleared before the settings are marked as read, so edits made after this
            ' point reach the handlers.
            Laedt = False
            _ReadSettings = True
            Return True
        End Function

        ''' <summary>
        ''' Any checkbox change copies all six checkbox states into the settings, not only the
        ''' sender's, and marks a change. DoEvents and CheckControls run even while loading, so
        ''' setting the boxes in ReadSettings also updates which fields are editable.
        ''' </summary>
        Private Sub ControlChanged(sender As Object, e As EventArgs) Handles _
            chkDefaultBeobachter.CheckedChanged,
            chkDefaultHerkunft.CheckedChanged,
            chkDefaultBestimmer.CheckedChanged,
            chkDefaultQuelle.CheckedChanged,
            chkDefaultFlagService.CheckedChanged,
            chkSyncFilesInBackground.CheckedChanged
            If Not Laedt Then
                MerkeAenderung()
                _ActionSettings.UseDefaultBeobachter = chkDefaultBeobachter.Checked
                _ActionSettings.UseDefaultHerkunft = chkDefaultHerkunft.Checked
                _ActionSettings.UseDefaultBestimmer = chkDefaultBestimmer.Checked
                _ActionSettings.UseDefaultQuelle = chkDefaultQuelle.Checked
                _ActionSettings.UseDefaultFlagService = chkDefaultFlagService.Checked
                _ActionSettings.IsSyncFilesInBackground = chkSyncFilesInBackground.Checked
            End If

            System.Windows.Forms.Application.DoEvents()
            CheckControls()
        End Sub

#Region "Fehlerprüfung"

        ''' <summary>
        ''' When the folder is fixed by an ini administrator value or by a database parameter, a
        ''' message explains this and no dialog opens. Any other source, including a registry
        ''' administrator value, opens the folder dialog.
        ''' </summary>
        Private Sub txtPfad_ButtonClick(Sender As Object) Handles txtPfad.ButtonClick
            Dim tBrowser As FolderBrowserDialog = Nothing
            Dim tVerzeichnis As String = ""

            Select Case Application.Parameter.PicturePath.SourceType
                Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue
                    clsTaskDialog.ZeigeMeldung(Nothing, "Einstellung durch Ini-Datei festgelegt", "Das Dokumentenverzeichnis wird durch Einstellungen in der Ini-Datei festgelegt." & vbCrLf & vbCrLf & "Sie können diese Einstellung hier nicht verändern.", App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case clsApplication_Parameter.eApplicationParameterType.ParameterValue
                    clsTaskDialog.ZeigeMeldung(Nothing, "Einstellung durch Datenbank festgelegt", "Das Dokumentenverzeichnis wird durch Einstellungen in der Datenbank festgelegt." & vbCrLf & vbCrLf & "Sie können diese Einstellung hier nicht verändern.", App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case Else
                    tBrowser = New FolderBrowserDialog
                    With tBrowser
                        .SelectedPath = txtPfad.Value
                        .ShowNewFolderButton = True
                    End With
                    ' If showing the dialog with the current path throws, it is shown once more
                    ' with an empty start path. An exception on that second attempt propagates.
                    Try
                        If (tBrowser.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
                    Catch ex As Exception
                        tBrowser.SelectedPath = ""
                        If (tBrowser.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
                    End Try
                    With tBrowser
                        tVerzeichnis = .SelectedPath
                        If (tVerzeichnis = "") Then
                            Exit Sub
                        End If
                    End With
                    ' Only a non-empty, existing folder is taken. Cancelling leaves txtPfad
                    ' unchanged; otherwise setting it raises ValueChanged, which writes
                    ' PicturePath.
                    If (Not IO.Directory.Exists(tVerzeichnis)) Then
                        Exit Sub
                    End If
                    txtPfad.Value = tVerzeichnis
            End Select
        End Sub

#End Region

        ''' <summary>
        ''' Ignored while loading. Otherwise it marks a change and writes only the setting that
        ''' belongs to the control that raised the event.
        ''' </summary>
        Private Sub ValueChanged(Sender As Object) Handles _
            cboDefaultBeobachter.ValueChanged,
            cboDefaultBestimmer.ValueChanged,
            cboDefaultHerkunft.ValueChanged,
            txtDefaultQuelle.ValueChanged,
            cboDefaultFlagService.ValueChanged,
            txtPfad.ValueChanged,
            txtMaxPictureHeight.ValueChanged,
            txtMaxPictureWidth.ValueChanged,
            cboPictureFormat.ValueChanged,
            cboShapeField.ValueChanged,
            txtShapeFile.ValueChanged,
            cboShapeInfoStandardField.ValueChanged
            If (Laedt) Then Exit Sub

            MerkeAenderung()

            If (Sender Is cboDefaultBeobachter) Then
                ' NZ turns a Nothing value into "" before conversion, so a cleared combo stores an
                ' empty GUID string.
                _ActionSettings.GUID_DefaultBeobachter = CStr(Standard.Components.clsGlobalFunctions.NZ(cboDefaultBeobachter.Value, ""))
            ElseIf (Sender Is cboDefaultHerkunft) Then
                _ActionSettings.GUID_DefaultHerkunft = CStr(Standard.Components.clsGlobalFunctions.NZ(cboDefaultHerkunft.Value, ""))
            ElseIf (Sender Is cboDefaultBestimmer) Then
                _ActionSettings.GUID_DefaultBestimmer = CStr(Standard.Components.clsGlobalFunctions.NZ(cboDefaultBestimmer.Value, ""))
            ElseIf (Sender Is txtDefaultQuelle) Then
                _ActionSettings.DefaultQuelle = txtDefaultQuelle.Value
            ElseIf (Sender Is cboDefaultFlagService) Then
                ' Wahrheitswert keeps the current setting when the combo value cannot be read as a
                ' Boolean.
                _ActionSettings.DefaultFlagService = Wahrheitswert(cboDefaultFlagService.Value, _ActionSettings.DefaultFlagService)

            ElseIf (Sender Is txtPfad) Then
                _ActionSettings.PicturePath = txtPfad.Value
            ElseIf (Sender Is txtMaxPictureWidth) Then
                ' Example: typing "1200" stores 1200, clearing the field stores 0, and text that
                ' does not parse keeps the previous width.
                _ActionSettings.MaxPictureWidth = Bildmass(txtMaxPictureWidth, _ActionSettings.MaxPictureWidth)
            ElseIf (Sender Is txtMaxPictureHeight) Then
                _ActionSettings.MaxPictureHeight = Bildmass(txtMaxPictureHeight, _ActionSettings.MaxPictureHeight)
            ElseIf (Sender Is cboPictureFormat) Then
                _ActionSettings.PictureExtension = CStr(Standard.Components.clsGlobalFunctions.NZ(cboPictureFormat.Value, ""))
            ElseIf (Sender Is cboShapeField) Then
                _ActionSettings.ShapeInfoField = CStr(Standard.Components.clsGlobalFunctions.NZ(cboShapeField.Value, ""))
            ElseIf (Sender Is txtShapeFile) Then
                _ActionSettings.ShapeInfoFilePath = txtShapeFile.Value
            ElseIf (Sender Is cboShapeInfoStandardField) Then
                ' The numeric item key 1, 2 or 3 added in FillCombos is converted with CInt and
                ' cast to eShapeInfoStdField.
                _ActionSettings.ShapeInfoStdField = CType(CInt(cboShapeInfoStandardField.Value), clsEnums.eShapeInfoStdField)
            End If
        End Sub

        ''' <summary>
        ''' Returns 0 for blank text and the parsed value for any integer of 0 or more. Negative
        ''' numbers and text that does not parse as an Integer return Bisher. Examples: "800" gives
        ''' 800, "-5" gives Bisher, "99999999999" overflows TryParse and gives Bisher.
        ''' </summary>
        Private Shared Function Bildmass(Feld As EingabeText, Bisher As Integer) As Integer
            Dim tZahl As Integer

            If (Feld.Value.Trim = "") Then Return 0
            If (Integer.TryParse(Feld.Value.Trim, tZahl)) Then
                If (tZahl >= 0) Then
                    Return tZahl
                Else
                    Return Bisher
                End If
            Else
                Return Bisher
            End If
        End Function

        ''' <summary>
        ''' Returns "" until ReadSettings has completed. Otherwise it checks width, then height, and
        ''' for the first invalid field sets Feld by reference and returns the message. The rules
        ''' match Bildmass, so the cases where Bildmass falls back to the old value are exactly the
        ''' ones reported here.
        ''' </summary>
        Public Overrides Function Pruefen(ByRef Feld As Control) As String
            Dim tZahl As Integer

            If Not _ReadSettings Then Return ""

            For Each tFeld As EingabeText In New EingabeText() {txtMaxPictureWidth, txtMaxPictureHeight}
                With tFeld
                    ' The empty branch is deliberate: a blank dimension is accepted and stored as
                    ' 0 by Bildmass.
                    If (.Value.Trim = "") Then
                    ElseIf (Integer.TryParse(.Value.Trim, tZahl)) Then
                        If (tZahl < 0) Then
                            Feld = tFeld
                            Return "Bitte geben Sie die größte Bildbreite und -höhe als ganze Zahl in Bildpunkten an; 0 oder leer heißt unbegrenzt."
                        End If
                    Else
                        Feld = tFeld
                        Return "Bitte geben Sie die größte Bildbreite und -höhe als ganze Zahl in Bildpunkten an; 0 oder leer heißt unbegrenzt."
                    End If
                End With
            Next

            Return ""
        End Function

        ''' <summary>
        ''' Runs its body only on the first call. Laedt is True while items are added, so setting
        ''' the initial values here does not write into the settings or mark a change.
        ''' </summary>
        Private Function FillCombos() As Boolean
            If _IsLoadet Then Return True

            Laedt = True
            With cboDefaultFlagService
                .Clear()
                ' The Boolean keys are what Wahrheitswert reads back when the user changes the
                ' selection.
                .AddItem(True, "Synchronisieren")
                .AddItem(False, "Nicht Synchronisieren")
                .Value = False
            End With

            With cboPictureFormat
                .Clear()
                .AddItem("auto", "- Keine Auswahl -")
                .AddItem(".jpg", "JPEG File Interchange Format (*.jpg)")
                .AddItem(".png", "Portable Network Graphics (*.png)")
                .AddItem(".tif", "Tagged Image File Format (*.tif)")
                .AddItem(".gif", "Graphics Interchange Format (*.gif)")
                .Value = ""
            End With

            With cboShapeInfoStandardField
                .Clear()
                ' The keys are the integer values later cast to eShapeInfoStdField; the items are
                ' listed in display order, so key 3 appears before key 2.
                .AddItem(1, "kein Standardwert")
                .AddItem(3, "Merkmal")
                .AddItem(2, "Region")
                .Value = CStr(1)
            End With

            ' This sets the read-only state from the checkbox states at this moment. ReadSettings
            ' changes the checkboxes afterwards, and ControlChanged then updates the state again.
            CheckControls()

            System.Windows.Forms.Application.DoEvents()

            Laedt = False

            _IsLoadet = True
            Return True
        End Function

        ''' <summary>
        ''' After confirmation, this deletes the MsgBoxes subkey under the application's VB settings
        ''' key and five named values under the Explorer key below, then clears a tag flag. The
        ''' button is disabled, so the reset can run only once while the control is shown.
        ''' </summary>
        Private Sub ResetMsg(sender As Object, e As EventArgs) Handles cmdResetMsg.Click
            Dim MSGBoxAnswer As MsgBoxResult
            Dim tKeyName As String

            ' Each value deleted below is named in this key.
            tKeyName = "Software\Microsoft\Windows\CurrentVersion\Explorer\DontShowMeThisDialogAgain"

            MSGBoxAnswer = clsTaskDialog.ZeigeMeldung(Nothing, "Ausgeblendete Meldungen wieder anzeigen?", "Möchten Sie die Einstellungen für alle nicht mehr angezeigten Meldungen zurücksetzen?", Application.Version.AppTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If MSGBoxAnswer = MsgBoxResult.Ok Then
                Me.cmdResetMsg.Enabled = False

                'Registrierungsstruktur löschen
                App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\VB and VBA Program Settings\" & Application.Version.AppTitle, "MsgBoxes")

                'Registrierungseinträge des Windows-Explorers löschen
                App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, tKeyName, "MultiBaseCS_Exit")
                App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, tKeyName, "MultiBaseCS_InfoBundesland")
                App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, tKeyName, "MultiBaseCS_KeinePunkteInDerKarte")
                App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, tKeyName, "MultiBaseCS_DisableLiveProjection")
                App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, tKeyName, "MultiBaseCS_MissingSystemComponents")

                'Derzeit verwendet außerhalb der DB:
                App.Tags.BeobachtungenList_ShowInfo_SubQuery = False
            End If
        End Sub

        ''' <summary>
        ''' Each default-value field is editable only while its checkbox is checked. The picture
        ''' folder and shape file fields are always read-only, so they change only through their
        ''' button dialogs.
        ''' </summary>
        Private Sub CheckControls()
            cboDefaultBeobachter.IsReadOnly = Not chkDefaultBeobachter.Checked
            cboDefaultHerkunft.IsReadOnly = Not chkDefaultHerkunft.Checked
            cboDefaultBestimmer.IsReadOnly = Not chkDefaultBestimmer.Checked
            txtDefaultQuelle.IsReadOnly = Not chkDefaultQuelle.Checked
            cboDefaultFlagService.IsReadOnly = Not chkDefaultFlagService.Checked

            txtPfad.IsReadOnly = True
            txtShapeFile.IsReadOnly = True
        End Sub

        ''' <summary>
        ''' The confirmation appears before App is checked. On OK, all combo datasets are refreshed
        ''' through the Unbekannt dataset type.
        ''' </summary>
        Private Sub cmdResetComboBoxLists_Click(sender As Object, e As EventArgs) Handles cmdResetComboBoxLists.Click
            Dim MSGBoxAnswer As MsgBoxResult = clsTaskDialog.ZeigeMeldung(Nothing, "Auswahllisten zurücksetzen?", "Möchten Sie die Auswahllisten zurücksetzen?", Application.Version.AppTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            If MSGBoxAnswer = MsgBoxResult.Ok Then
                If App Is Nothing Then Exit Sub

                App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Unbekannt)
            End If
        End Sub

        ''' <summary>
        ''' The dialog starts in the folder of the stored shape file. The file is accepted only if
        ''' it exists, opens as a shape file, has area geometry and has a projection with a non-zero
        ''' EPSG code. Each rejection closes the file and shows a message, and only an accepted file
        ''' is written to txtShapeFile.
        ''' </summary>
        Private Sub txtShapeField_ButtonClick(Sender As Object) Handles txtShapeFile.ButtonClick
            Dim OPenShapeFiledialog As New OpenFileDialog
            Dim tInfo As System.IO.FileInfo
            Dim tShapeFile As String = ""
            Dim ShapeDatei As Vektorsatz
            Dim tKoordinatensystem As clsCoordinateSystem

            Using OPenShapeFiledialog
            With OPenShapeFiledialog
                .Filter = "ESRI-Shapedateien (*.shp)|*.shp"
                .FilterIndex = 2
                tShapeFile = _ActionSettings.ShapeInfoFilePath
                If (tShapeFile <> "") Then
                    ' For a stored path to a file, DirectoryName yields the folder that contains
                    ' it, which becomes the dialog's start folder.
                    tInfo = New System.IO.FileInfo(tShapeFile)
                    tShapeFile = tInfo.DirectoryName
                End If
                .InitialDirectory = tShapeFile
                .Title = "Polygon-Shapedatei auswählen"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.*"
                If Not (.ShowDialog(Me) = DialogResult.OK) Then Exit Sub
                tShapeFile = .FileName
                If (tShapeFile = "") Then Exit Sub
            End With
            End Using

            If Not System.IO.File.Exists(tShapeFile) Then Exit Sub
            ShapeDatei = Nothing
            ShapeDatei = clsFunctions.OpenShapeFile(tShapeFile)
            If (ShapeDatei Is Nothing) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht verwendbar", "Die angegebene Shape-Datei kann nicht verwendet werden." & vbCrLf & vbCrLf & "Bitte wählen Sie eine Polygon-Shapedatei aus.", App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'Prüfen, ob das eine Flächendatei ist
            If (ShapeDatei.Geometrieart <> Geometrieart.Flaeche) Then
                ShapeDatei.Schliessen()
                ShapeDatei.Dispose()
                clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht verwendbar", "Die angegebene Shape-Datei kann nicht verwendet werden." & vbCrLf & vbCrLf & "Bitte wählen Sie eine Polygon-Shapedatei aus.", App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'Abfragen, welches Projektionssystem die Shape-Datei hat; falls Unbekannt, kann es nicht verwendet werden
            tKoordinatensystem = New clsCoordinateSystem
            ' The projection is read for the chosen shape path. An EPSG code of 0 is treated as
            ' unknown and rejects the file.
            tKoordinatensystem.FromESRIPRJFile(tShapeFile)
            If (tKoordinatensystem.EPSG = 0) Then
                ShapeDatei.Schliessen()
                ShapeDatei.Dispose()
                clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht verwendbar", "Die angegebene Shape-Datei kann nicht verwendet werden." & vbCrLf & vbCrLf & "Bitte wählen Sie eine Shapedatei mit einem gültigen Projektionssystem aus.", App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ShapeDatei.Schliessen()
            ShapeDatei = Nothing
            GC.Collect()

            txtShapeFile.Value = tShapeFile
        End Sub

        ''' <summary>
        ''' Both this handler and ValueChanged handle txtShapeFile.ValueChanged. The field list is
        ''' cleared first, so a missing or unreadable file leaves it empty. Each attribute column
        ''' name is added as both key and display text.
        ''' </summary>
        Private Sub txtShapeField_ValueChanged(Sender As Object) Handles txtShapeFile.ValueChanged
            cboShapeField.Clear()
            If Not (System.IO.File.Exists(txtShapeFile.Value)) Then Exit Sub

            Dim ShapeDatei As Vektorsatz = clsFunctions.OpenShapeFile(txtShapeFile.Value)
            If (ShapeDatei Is Nothing) Then Exit Sub

            For Each tColumn As DataColumn In ShapeDatei.Sachdaten.Columns
                cboShapeField.AddItem(tColumn.ColumnName, tColumn.ColumnName)
            Next tColumn
            cboShapeField.Refresh()

            ShapeDatei?.Schliessen()

            If ShapeDatei IsNot Nothing Then ShapeDatei.Dispose()
            ShapeDatei = Nothing
            GC.Collect()
        End Sub

        ''' <summary>
        ''' Returns Vorgabe for Nothing, for blank text and for text that is neither a Boolean nor
        ''' an Integer. Boolean values are returned unchanged, and "True" or "false" are parsed
        ''' ignoring case. Integer text is converted, so "0" gives False and any other integer, such
        ''' as "1" or "-1", gives True.
        ''' </summary>
        Private Shared Function Wahrheitswert(Wert As Object, Vorgabe As Boolean) As Boolean
            Dim tAnzeigetext As String
            Dim tLong As Integer
            Dim tBool As Boolean

            If (Wert Is Nothing) Then Return Vorgabe
            If (TypeOf Wert Is Boolean) Then Return CType(Wert, Boolean)

            tAnzeigetext = Wert.ToString.Trim
            If (tAnzeigetext = "") Then
                Return Vorgabe
            Else
                If (Boolean.TryParse(tAnzeigetext, tBool)) Then
                    Return tBool
                Else
                    If (Integer.TryParse(tAnzeigetext, tLong)) Then
                        Return CType(tLong, Boolean)
                    Else
                        Return Vorgabe
                    End If
                End If
            End If
        End Function

    End Class
End Namespace
