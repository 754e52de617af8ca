' Provides a settings panel that mirrors a clsOptions object tied to the current application.
' Setting Application creates or rebinds that object, and the constructor fills the icon list.
' LoadData then applies access locks, fills the data-bound combos and copies the stored values
' into the controls. Each change handler writes straight back into the options object and marks
' the panel as changed, while Store persists only after such a change. The _NoToDo flag silences
' those handlers whenever the code sets control values itself, and _HasChanged is saved and
' restored around those passes so programmatic filling never counts as a user edit.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit

Public Class ctlOptions

    Private _App As clsApplication
    Public Property Application As clsApplication
        Get
            Return Me._App
        End Get
        Set(value As clsApplication)
            Me._App = value
            ' The options object is created only on the first assignment. Later assignments just
            ' repoint the existing object to the new application, so edits already made to it are
            ' kept.
            If Me._Options Is Nothing = True Then Me._Options = New clsOptions(Me._App) Else Me._Options.Application = Me._App
        End Set
    End Property


    Private _Options As clsOptions
    ''' <summary>
    ''' Set by every handled user edit and never cleared in this class; it alone decides whether
    ''' Store writes anything.
    ''' </summary>
    Private _HasChanged As Boolean = False
    Public ReadOnly Property HasChanged As Boolean
        Get
            Return Me._HasChanged
        End Get
    End Property

    ''' <summary>
    ''' While True, every change handler skips its write to the options, so values the code assigns
    ''' itself are not taken as edits. The constructor leaves it True, so nothing is recorded until
    ''' LoadData has run.
    ''' </summary>
    Private _NoToDo As Boolean = False

    Public Sub New(Application As clsApplication)
        Me.InitializeComponent()
        Me.Application = Application
        Me._NoToDo = True

        Dim mLItem As ComponentFactory.Krypton.Toolkit.KryptonListItem
        ' Each item keeps its icon enum value in Tag. ReadSettings and
        ' cboIcon_SelectedValueChanged match and store the icon through that Tag, never through
        ' the item text or index.
        With Me.cboIcon
            .Items.Clear()
            mLItem = New KryptonListItem("Tatze braun", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tatze_braun)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Tatze_braun : .Items.Add(mLItem)
            mLItem = New KryptonListItem("Tatze schwarz", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tatze_schwarz)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Tatze_schwarz : .Items.Add(mLItem)
            mLItem = New KryptonListItem("Karte", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Karte)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Karte : .Items.Add(mLItem)
            mLItem = New KryptonListItem("Fadenkreuz", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Crosshair)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Crosshair : .Items.Add(mLItem)
            mLItem = New KryptonListItem("Rotes Kreuz", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Point_red)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Point_red : .Items.Add(mLItem)
            mLItem = New KryptonListItem("Teufel", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Teufel)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Teufel : .Items.Add(mLItem)
            mLItem = New KryptonListItem("Fledermaus braun", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Fledermaus_braun)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Fledermaus_braun : .Items.Add(mLItem)
            mLItem = New KryptonListItem("Fledermaus schwarz", "", Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Fledermaus_schwarz)) : mLItem.Tag = NORNERIO.Standard.RessourcenFiles.eIcons16.Fledermaus_schwarz : .Items.Add(mLItem)
            ' _NoToDo is already True here, so this initial selection does not reach the options.
            .SelectedIndex = 0
        End With
        ' The change-log checkbox starts disabled for BirdBase; LoadData re-applies the same rule
        ' on every load.
        Select Case Me._App.Version.AppEdition
            Case clsEnums.eAppEdition.BirdBase
                Me.chkLogForDaten.Enabled = False
        End Select
    End Sub

    Public Function LoadData() As Boolean
        ' Without an application nothing can be read, and the False result tells the caller the
        ' panel was not filled.
        If Me._App Is Nothing Then Return False

        ' These are unlocked first so that a repeated load reflects only the current user's group
        ' (the change log stays locked in the BirdBase edition).
        Me.cboBundesland.IsReadOnly = False
        Me.cboBiotoptyp.IsReadOnly = False
        Me.chkLogForDaten.Enabled = (Me._App.Version.AppEdition <> clsEnums.eAppEdition.BirdBase)

        'Lesezugriff
        If Me._App.User.UserGroup < 4 Then
            Me.Header3.Values.Description = "Einige Optionen sind nur unter dem Admin-Login verfügbar."
            Me.Header5.Values.Description = "Diese Option ist nur unter dem Admin-Login verfügbar."

            Me.cboBundesland.IsReadOnly = True
            Me.cboBiotoptyp.IsReadOnly = True
            Me.chkLogForDaten.Enabled = False
        End If

        ' Runs after the user-group check, so for the Home app type this text replaces whatever
        ' Header3 was given above.
        If Me._App.Version.AppType = clsEnums.eAppType.Home Then
            Me.Header3.Values.Description = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
        End If

        ' FillCombos returns at once unless _NoToDo is True, so the flag is raised first. Lowering
        ' it afterwards does not open a gap, because ReadSettings raises it again itself.
        Me._NoToDo = True
        Me.FillCombos()
        Me._NoToDo = False
        Me.ReadSettings()
        Return True
    End Function

    Private Sub ReadSettings()
        Me._NoToDo = True
        ' The flag is saved because assigning controls may still raise handlers. Restoring it
        ' afterwards keeps a reload from either marking or clearing pending changes.
        Dim mHasChanged As Boolean = Me._HasChanged

        Me.chkCheckUpdate.Checked = Me._Options.IsCheckUpdate
        Me.chkInfoBackup.Checked = Me._Options.IsInfoBackupDataBase
        Me.chkSchreibschutz.Checked = Me._Options.IsOpenDataBaseWithWriteProtection
        Me.chkLogForDaten.Checked = Me._Options.IsLogForDaten

        Me.cboBundesland.Bundesland = Me._Options.Bundesland

        Me.cboBiotoptyp.Value = Me._Options.ID_Biotop
        Me.cboArtenTypMin.Value = Me._Options.Min_ID_Artentyp
        Me.cboArtenTypMax.Value = Me._Options.Max_ID_Artentyp

        Me.chkIsShowTaxaSynonyme.Checked = Me._Options.IsShowTaxaSynonyme
        Me.chkIsShowTaxaUngueltig.Checked = Me._Options.IsShowTaxaUngueltig
        Me.txtDeleteRows.Value = Me._Options.Delete_Rows
        Me.txtWorkerItemsSplitterCount.Value = Me._Options.WorkerItem_SplitterRows
        Me.chkIsUseListItemStyles.Checked = Me._Options.IsUseListItemStyles
        Me.chkIsShowOnlyBundeslandArten.Checked = Me._Options.IsOnlyBundeslandArten
        Me.chkIsAlertBundeslandArten.Checked = Me._Options.IsAlertBundeslandArten

        Me.cboAnzeigeArtenauswahl.Value = Me._Options.ArtDisplayModus

        ' Selects the first item whose Tag equals the stored icon. If none matches, the selection
        ' from the constructor or the previous load stays.
        For Each mLItem As KryptonListItem In Me.cboIcon.Items
            If mLItem.Tag = Me._Options.FundpunktIcon Then
                Me.cboIcon.SelectedItem = mLItem
                Exit For
            End If
        Next

        Me._HasChanged = mHasChanged
        Me._NoToDo = False
    End Sub

    Public Sub Store()
        ' Nothing is written unless a user edit was recorded since creation, and the flag stays
        ' set after storing.
        If Me._HasChanged = True Then Me._Options.Store()
    End Sub

#Region "Events"

    ''' <summary>
    ''' Any listed checkbox triggers a copy of all checkbox states into the options, so every flag
    ''' stays in sync whichever box changed. This includes the change-log box even while it is
    ''' disabled.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As System.EventArgs) Handles chkSchreibschutz.CheckedChanged, chkCheckUpdate.CheckedChanged, chkInfoBackup.CheckedChanged,
                                                                chkLogForDaten.CheckedChanged, chkIsAlertBundeslandArten.CheckedChanged, chkIsShowOnlyBundeslandArten.CheckedChanged, chkIsUseListItemStyles.CheckedChanged,
                                                                chkIsShowTaxaSynonyme.CheckedChanged, chkIsShowTaxaUngueltig.CheckedChanged
        If Me._NoToDo = False Then
            Me._HasChanged = True
            Me._Options.IsCheckUpdate = Me.chkCheckUpdate.Checked
            Me._Options.IsInfoBackupDataBase = Me.chkInfoBackup.Checked
            Me._Options.IsOpenDataBaseWithWriteProtection = Me.chkSchreibschutz.Checked
            Me._Options.IsLogForDaten = Me.chkLogForDaten.Checked

            Me._Options.IsShowTaxaSynonyme = Me.chkIsShowTaxaSynonyme.Checked
            Me._Options.IsShowTaxaUngueltig = Me.chkIsShowTaxaUngueltig.Checked
            Me._Options.IsUseListItemStyles = Me.chkIsUseListItemStyles.Checked
            Me._Options.IsOnlyBundeslandArten = Me.chkIsShowOnlyBundeslandArten.Checked
            Me._Options.IsAlertBundeslandArten = Me.chkIsAlertBundeslandArten.Checked
        End If

    End Sub

    Private Sub ValueChanged() Handles cboBundesland.BundeslandChanged
        ' Returns quietly if the event arrives before Application has created the options object.
        If Me._Options Is Nothing = True Then Return
        If Me._NoToDo = False Then
            Me._HasChanged = True
            Me._Options.Bundesland = Me.cboBundesland.Bundesland
        End If

    End Sub

#End Region

    Private Sub FillCombos()
        Dim mHasChanged As Boolean = False
        If Me._App Is Nothing = True Then Return
        ' Runs only inside a suppressed pass, as LoadData arranges, so combo value changes made
        ' here never reach the options.
        If Me._NoToDo = False Then Return
        mHasChanged = Me._HasChanged

        With Me.cboBiotoptyp
            If Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen, True) Is Nothing = False Then .SetDataSource(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen, True), Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen))
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            If Me._Options Is Nothing = False Then .Value = Me._Options.ID_Biotop Else .Value = 0
            ' A missing table or one with at most one row counts as no usable list. The combo is
            ' cleared, autocomplete is switched off and a single placeholder with value 0 asks for
            ' the reference-list update import.
            If Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen, True) Is Nothing = False Then
                If Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotoptypenListen, True).Rows.Count <= 1 Then
                    .Clear()
                    .AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
                    .AddItem(0, "- Bitte importieren Sie das aktuelle Referenzlisten-Update. -")
                    .Value = 0
                End If
            Else
                .Clear()
                .AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
                .AddItem(0, "- Bitte importieren Sie das aktuelle Referenzlisten-Update. -")
                .Value = 0
            End If
        End With

        With Me.cboArtenTypMin
            ' Both range combos list only ArtenTyp rows with ID_Artentyp of 50 or more. The
            ' existence check uses the unfiltered table, while the bound table is the filtered
            ' one.
            If Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp, False) Is Nothing = False Then .SetDataSource(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp, False, , , "ID_Artentyp >= 50"), Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp))
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            ' The defaults 120 here and 140 below apply only when no options object exists;
            ' ReadSettings later overwrites both with the stored values.
            If Me._Options Is Nothing = False Then .Value = Me._Options.Min_ID_Artentyp Else .Value = 120
        End With

        With Me.cboArtenTypMax
            If Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp, False) Is Nothing = False Then .SetDataSource(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp, False, , , "ID_Artentyp >= 50"), Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp))
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            If Me._Options Is Nothing = False Then .Value = Me._Options.Max_ID_Artentyp Else .Value = 140
        End With

        ' The display-mode choices depend on the edition: BirdBase offers values 6 and 7, every
        ' other edition values 1 to 5. The default picked here is replaced by the stored mode in
        ' ReadSettings.
        Select Case Me._App.Version.AppEdition
            Case clsEnums.eAppEdition.BirdBase
                With Me.cboAnzeigeArtenauswahl
                    .Clear()
                    .AddItem(6, clsEnums.GetEnumDescription(clsEnums.eArtDisplayModus.Art_German))
                    .AddItem(7, clsEnums.GetEnumDescription(clsEnums.eArtDisplayModus.Art_BirdBase))
                    .Value = clsEnums.eArtDisplayModus.Art_BirdBase
                End With

            Case Else
                With Me.cboAnzeigeArtenauswahl
                    .Clear()
                    .AddItem(1, clsEnums.GetEnumDescription(clsEnums.eArtDisplayModus.Art_Deutsch))
                    .AddItem(2, clsEnums.GetEnumDescription(clsEnums.eArtDisplayModus.Art_Wissenschaftlich))
                    .AddItem(3, clsEnums.GetEnumDescription(clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor))
                    .AddItem(4, clsEnums.GetEnumDescription(clsEnums.eArtDisplayModus.Art_Subgenus))
                    .AddItem(5, clsEnums.GetEnumDescription(clsEnums.eArtDisplayModus.Art_Subgenus_Autor))
                    .Value = clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                End With
        End Select

        Me._NoToDo = True
        ' _NoToDo stays True on return and the change flag is restored, so the caller decides when
        ' the handlers become active again.
        Me._HasChanged = mHasChanged
    End Sub

    Private Sub cboBiotoptyp_ValueChanged() Handles cboBiotoptyp.ValueChanged
        If Me._NoToDo = False Then
            If Me._Options Is Nothing = False Then
                Me._HasChanged = True
                Me._Options.ID_Biotop = CInt(Me.cboBiotoptyp.Value)
            End If
        End If
    End Sub

    Private Sub cboIcon_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboIcon.SelectedValueChanged
        If Me._NoToDo = False Then
            If Me._Options Is Nothing = False Then
                Me._HasChanged = True
                Dim mLItem As KryptonListItem = Me.cboIcon.SelectedItem
                ' The icon enum value is read back from the selected item's Tag, which the
                ' constructor set.
                Me._Options.FundpunktIcon = mLItem.Tag
            End If
        End If
    End Sub

    Private Sub txtDeleteRows_ValueChanged(Sender As Object) Handles txtDeleteRows.ValueChanged
        If Me._NoToDo = False Then
            If Me._Options Is Nothing = False Then
                Me._HasChanged = True
                Me._Options.Delete_Rows = CInt(Me.txtDeleteRows.Value)
            End If
        End If
    End Sub

    Private Sub txtWorkerItemsSplitterCount_ValueChanged(Sender As Object) Handles txtWorkerItemsSplitterCount.ValueChanged
        If Me._NoToDo = False Then
            If Me._Options Is Nothing = False Then
                Me._HasChanged = True
                Me._Options.WorkerItem_SplitterRows = CInt(Me.txtWorkerItemsSplitterCount.Value)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both range combos and the display-mode combo, so changing any of them revalidates
    ''' the range before all three values are stored together.
    ''' </summary>
    Private Sub cboArtenTypMin_ValueChanged(Sender As Object) Handles cboArtenTypMin.ValueChanged, cboArtenTypMax.ValueChanged, cboAnzeigeArtenauswahl.ValueChanged
        If Me._NoToDo = True Then Return
        ' The displayed values pass through NumberFromString before comparison. For example, min
        ' 130 with max 120 fails the first check, while min 150 with max 200 passes it but leaves
        ' 140 outside the range.
        Dim mArtenTypMax As Integer = clsGlobalFunctions.NumberFromString(Me.cboArtenTypMax.Value)
        Dim mArtenTypMin As Integer = clsGlobalFunctions.NumberFromString(Me.cboArtenTypMin.Value)
        ' An empty range is refused outright. After a warning, both combos are reset to the stored
        ' values with the handlers suppressed, and nothing is saved.
        If mArtenTypMax < mArtenTypMin Then
            Windows.Forms.MessageBox.Show("Bei der gewählten Einstellung würden keine Elemente zur Erfassung zur Verfügung stehen." & vbNewLine & vbNewLine & "Die gewählte Einstellung kann daher nicht verwendet werden.", Me._App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
            Me._NoToDo = True
            Me.cboArtenTypMax.Value = Me._Options.Max_ID_Artentyp
            Me.cboArtenTypMin.Value = Me._Options.Min_ID_Artentyp
            Me._NoToDo = False
            Exit Sub
        End If

        ' A range that excludes 140, such as 150 to 200, still holds entries, so the user may keep
        ' it by answering Yes. Answering No restores the stored range just as in the empty-range
        ' case.
        If mArtenTypMin > 140 Or mArtenTypMax < 140 Then
            If Windows.Forms.MessageBox.Show("Bei der gewählten Einstellung würden keine Elemente vom Typ »Art/Taxon« zur Erfassung zur Verfügung stehen." & vbNewLine & vbNewLine & "Möchten Sie diese Einstellung trotzdem übernehmen?", Me._App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Else
                Me._NoToDo = True
                Me.cboArtenTypMax.Value = Me._Options.Max_ID_Artentyp
                Me.cboArtenTypMin.Value = Me._Options.Min_ID_Artentyp
                Me._NoToDo = False
                Exit Sub
            End If
        End If

        ' The values are stored via CInt of the combo values, not through the NumberFromString
        ' used for the checks above.
        If Me._Options Is Nothing = False Then
            Me._HasChanged = True
            Me._Options.ArtDisplayModus = CInt(Me.cboAnzeigeArtenauswahl.Value)
            Me._Options.Max_ID_Artentyp = CInt(Me.cboArtenTypMax.Value)
            Me._Options.Min_ID_Artentyp = CInt(Me.cboArtenTypMin.Value)
        End If
    End Sub

    ''' <summary>
    ''' AutoScrollPosition reads as negative offsets but must be assigned positive ones, hence the
    ''' sign flips. Each wheel event moves 50 pixels whatever its Delta, upward for a positive
    ''' Delta. For example, a reported (0, -200) with Delta 120 becomes (0, 150).
    ''' </summary>
    Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
        Dim loc As Point = Me.GroupPanel.AutoScrollPosition
        loc.X = -loc.X
        loc.Y = -loc.Y - Math.Sign(e.Delta) * 50
        Me.GroupPanel.AutoScrollPosition = loc
    End Sub

    ''' <summary>
    ''' Giving the panel focus whenever the control becomes visible lets it receive the mouse wheel
    ''' events handled above.
    ''' </summary>
    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then Me.GroupPanel.Select()
    End Sub

End Class
