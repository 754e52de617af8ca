' Shows the application options in check boxes and combo boxes and writes edits back into a
' clsOptions object. The host passes the application to the constructor, calls LoadData to fill
' and populate the controls, and later calls Store, which writes only when something was edited.
' Event handlers copy control values into the options object and mark the panel as changed. The
' _NoToDo flag mutes these handlers while the code sets control values itself, so loading never
' counts as a user edit. HasChanged and ChangeBiotoptypenliste tell the host what was edited.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Public Class ctlOptions
    Private _App As clsApplication = Nothing
    Private _Options As clsOptions = Nothing
    ''' <summary>
    ''' Gates Store. The handlers set it, and the load code saves and restores it around its own
    ''' control updates.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Set only when the biotope list selection is edited, so the host can react to that change on
    ''' its own.
    ''' </summary>
    Private _BiotoptypenlisteChanged As Boolean = False
    ''' <summary>
    ''' While True, every change handler returns at once. It starts True in the constructor and
    ''' LoadData clears it, so nothing is recorded before the settings are loaded.
    ''' </summary>
    Private _NoToDo As Boolean = False

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' A later assignment reuses the existing options object instead of creating a new one,
            ' so values already copied into it are kept.
            If _Options Is Nothing Then
                _Options = New clsOptions(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Public ReadOnly Property ChangeBiotoptypenliste() As Boolean
        Get
            Return _BiotoptypenlisteChanged
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Application = Application
        ' Mutes the handlers so that filling the icon list and selecting its first entry does not
        ' mark the panel as changed.
        _NoToDo = True

        With cboIcon
            .Items.Clear()
            ' Each item's integer Tag is the value stored in FundpunktIcon. The tags are not
            ' consecutive (1, 3, 4, 5, 7, 8, 17, 18), so the code matches items by Tag and never
            ' by index.
            Dim cb As KryptonListItem
            cb = New KryptonListItem("Tatze braun", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon01))
            cb.Tag = 1
            .Items.Add(cb)
            cb = New KryptonListItem("Tatze schwarz", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon04))
            cb.Tag = 3
            .Items.Add(cb)
            cb = New KryptonListItem("Karte", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon05))
            cb.Tag = 4
            .Items.Add(cb)
            cb = New KryptonListItem("Fadenkreuz", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon06))
            cb.Tag = 5
            .Items.Add(cb)
            cb = New KryptonListItem("Rotes Kreuz", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon08))
            cb.Tag = 7
            .Items.Add(cb)
            cb = New KryptonListItem("Teufel", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon09))
            cb.Tag = 8
            .Items.Add(cb)
            cb = New KryptonListItem("Fledermaus braun", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon10))
            cb.Tag = 17
            .Items.Add(cb)
            cb = New KryptonListItem("Fledermaus schwarz", "", _App.NetObjects.Ressourcen.GetImage(NORNERIO.Standard.Ressourcen16.eMultiBaseCSIcons.mFundpunkteIcon11))
            cb.Tag = 18
            .Items.Add(cb)
            ' This default stays selected until ReadSettings finds the stored icon.
            .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' Beim Laden der Einstellungen
    ''' </summary>
    Public Function LoadData() As Boolean
        Try
            If _App Is Nothing Then Return False
            ' If both restrictions apply, the admin message below replaces this one in the header.
            If _App.Version.AppType = eApplicationTyp.HomeEdition Then
                Header3.Values.Description = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
                chkDesktopGisLoadLastProject.Enabled = False
            End If
            If _App.User.UserGroup < eWriteGroup.AdminWriteProject Then
                Header3.Values.Description = "Einige Optionen sind nur unter dem Admin-Login verfügbar."
                lblBundesland.Enabled = False
                cboBundesland.Enabled = False
                lblBiotop.Enabled = False
                cboBiotoptyp.Enabled = False
            End If

            ' FillCombos binds the biotope combo only while _NoToDo is True, so the flag must be
            ' set before the call.
            _NoToDo = True
            FillCombos()
            _NoToDo = False
            Return ReadSettings()

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Beim Einlesen der Einstellungen
    ''' </summary>
    Private Function ReadSettings() As Boolean
        Dim changed As Boolean = False
        Try
            _NoToDo = True
            ' Setting control values can raise handlers. Saving and restoring the flag here keeps
            ' a load from reading as an edit.
            changed = _HasChanged
            chkCheckUpdate.Checked = _Options.IsCheckUpdate
            chkDesktopGisLoadLastProject.Checked = _Options.IsDesktopGisLoadLastProject
            chkInfoBackup.Checked = _Options.IsInfoBackupDataBase
            chkInfoNewRefList.Checked = _Options.IsInfoNewRefListUpdate
            chkInfoNewVersion.Checked = _Options.IsInfoNewProgramUpdate
            chkSchreibschutz.Checked = _Options.IsOpenDataBaseWithWriteProtection
            cboBundesland.Bundesland = _Options.Bundesland
            cboBiotoptyp.Value = _Options.Biotopliste_Type
            Dim nitem As KryptonListItem
            ' If no item's Tag equals the stored icon value, the current selection is left as it
            ' is.
            For Each nitem In cboIcon.Items
                If nitem.Tag = _Options.FundpunktIcon Then
                    cboIcon.SelectedItem = nitem
                    Exit For
                End If
            Next
            _HasChanged = changed
            _NoToDo = False
            Return True
        Catch ex As Exception
            _NoToDo = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Die Einstellungen in die DB schreiben
    ''' </summary>
    Public Function Store() As Boolean
        Try
            ' Unchanged settings are not written. True is returned so the caller treats this as
            ' success.
            If _HasChanged Then
                Return _Options.Store
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Wenn Optionen sich geändert haben
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCheckUpdate.CheckedChanged, chkInfoBackup.CheckedChanged, chkInfoNewRefList.CheckedChanged, chkInfoNewVersion.CheckedChanged, chkSchreibschutz.CheckedChanged, chkDesktopGisLoadLastProject.CheckedChanged
        ' A change to any one check box copies the state of all six, so the options object always
        ' mirrors the whole group.
        If _NoToDo Then Return
        _HasChanged = True
        _Options.IsCheckUpdate = chkCheckUpdate.Checked
        _Options.IsDesktopGisLoadLastProject = chkDesktopGisLoadLastProject.Checked
        _Options.IsInfoBackupDataBase = chkInfoBackup.Checked
        _Options.IsInfoNewRefListUpdate = chkInfoNewRefList.Checked
        _Options.IsInfoNewProgramUpdate = chkInfoNewVersion.Checked
        _Options.IsOpenDataBaseWithWriteProtection = chkSchreibschutz.Checked
    End Sub

    ''' <summary>
    ''' Wenn Optionen sich geändert haben
    ''' </summary>
    Private Sub ValueChanged() Handles cboBundesland.BundeslandChanged
        Try
            If _NoToDo Then Return
            ' Only the Bundesland combo raises this handler, yet it also copies the current icon
            ' selection into the options.
            _HasChanged = True

            _Options.Bundesland = cboBundesland.Bundesland

            Dim item As KryptonListItem = Nothing
            With cboIcon
                item = .SelectedItem
            End With
            If item IsNot Nothing Then _Options.FundpunktIcon = CType(item.Tag, Int32)
        Catch ex As Exception

        End Try
    End Sub

    Private Function FillCombos() As Boolean
        Dim hasChanged As Boolean = False

        Try
            If _App Is Nothing Then Return False

            ' Does nothing unless suppression is active, which LoadData ensures before calling.
            If _NoToDo = True Then
                hasChanged = _HasChanged
                With cboBiotoptyp
                    .DisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BiotopListe)
                    .ValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BiotopListe)
                    ' The combo is bound only when the BiotopListe table exists. The current
                    ' option value is then selected, or 0 if there are no options yet.
                    If _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotopListe, True, 0, 0, "") IsNot Nothing Then .Datasource = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotopListe, True, 0, 0, "")
                    .AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
                    If _Options IsNot Nothing Then .Value = _Options.Biotopliste_Type Else .Value = 0
                    ' A table with one row or fewer, or no table at all, is replaced by a single
                    ' placeholder entry with value 0 that asks for the reference list update. For
                    ' example, a table holding one row shows only the placeholder.
                    If _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotopListe, True, 0, 0, "") IsNot Nothing AndAlso _
                        _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotopListe, True, 0, 0, "").Rows.Count <= 1 Then
                        .Clear()
                        .AddItem(0, "- Bitte importieren Sie das aktuelle Referenzlisten-Update. -")
                        .Value = 0
                    ElseIf _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiotopListe, True, 0, 0, "") Is Nothing Then
                        .Clear()
                        .AddItem(0, "- Bitte importieren Sie das aktuelle Referenzlisten-Update. -")
                        .Value = 0
                    End If
                End With
                ' Leaves suppression on. LoadData clears it after this returns, and the saved
                ' change flag is put back.
                _NoToDo = True
                _HasChanged = hasChanged
            End If
            Return True
        Catch ex As Exception
            ' On failure, suppression is cleared and the earlier change flag is restored.
            _NoToDo = False
            _HasChanged = hasChanged
            Return False
        End Try
    End Function

    Private Sub cboBiotoptyp_ValueChanged() Handles cboBiotoptyp.ValueChanged
        Try
            If _NoToDo Then Return
            If _Options Is Nothing Then Return
            ' Recorded apart from the general change flag, so the host can tell that the biotope
            ' list choice itself was edited.
            _BiotoptypenlisteChanged = True
            _HasChanged = True
            _Options.Biotopliste_Type = cboBiotoptyp.Value
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboIcon_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIcon.SelectedValueChanged
        Try
            If _NoToDo Then Return
            If _Options Is Nothing Then Return
            _HasChanged = True
            Dim item As KryptonListItem
            item = cboIcon.SelectedItem
            ' Stores the item's Tag; for example, choosing "Fledermaus braun" stores 17. A missing
            ' selection raises an error that the empty Catch swallows, so nothing is stored, but
            ' _HasChanged is already True.
            _Options.FundpunktIcon = CType(item.Tag, Int32)
        Catch ex As Exception

        End Try
    End Sub
End Class
