' Checks, copies and changes the status of a place record held by this ribbon edit form, and fills
' fields from search and input dialogs. CanStore runs permission, lock and field checks in a fixed
' order and stops at the first failure after showing a message. When the BfN place ID was changed,
' it also asks for a reason and keeps it in _TempEditIDOrtFFHBFN. SetOffiziellItem and
' SetLockStatus store the record, refresh the map grid, raise a status event and call
' RefreshButtons at the end. Ort_Copy clears the record's GUID and owner so that the next store
' treats it as a new place.
Imports Dev = DevExpress.XtraBars
Imports Dev2 = DevExpress.XtraEditors
Imports Microsoft.Samples
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms.DevEx
Imports NORNERIO.MultiBaseCS.UserControls

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Speichern/Kopieren"
    ''' <summary>
    ''' Returns True only when every check passes. Each failing check shows a message before
    ''' returning False, and some move focus to the field at fault.
    ''' </summary>
    Private Function CanStore() As Boolean
        Dim Msg As String = ""

        ' An empty _GUID_Ort marks a new place, so only the add right is checked. For an existing
        ' place, the item lock, the edit right for the owning user and locks on child observations
        ' are checked, in that order.
        If _GUID_Ort.Trim = "" Then
            If Not _App.User.HasRights(clsEnums.eUserRights.Orte_Add, "", Msg) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Else
            If _App.NetObjects.LockItems.Item_Locked(_GUID_Ort) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ort mit Änderungsschutz", "Dieser Ort besitzt einen Änderungsschutz." & vbCrLf & "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The edit right is tested against the user GUID that GetGUID_User returns for this
            ' place in the Orte table, not against the current user.
            If Not _App.User.HasRights(clsEnums.eUserRights.Orte_Edit, _App.User.GetGUID_User(_GUID_Ort, clsUser.eTableType.Orte), Msg) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' Locked child observations block saving for every user group except Admin.
            If _App.NetObjects.LockItems.Item_Childs_Locked(_GUID_Ort) Then
                If Not _App.User.UserGroup = clsEnums.eUserGroup.Admin Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen mit Änderungsschutz", "Diesem Ort sind Beobachtungen mit einen Änderungsschutz zugeordnet." & vbCrLf & "Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        End If

        ' The three flag checks below apply to new and existing places alike and read the flags
        ' from Me.Ort.
        If Me.Ort.IsBatBaseOrt AndAlso Not _App.UserRights.AllowEditBatBaseOrte Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If Me.Ort.IsBirdBaseOrt AndAlso Not _App.UserRights.AllowEditBirdBaseOrte Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If Me.Ort.IsFFHUG AndAlso Not _App.UserRights.AllowEditFFHOrte Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The place name is required; a name of only spaces counts as empty.
        If txtOrtsbezeichnung.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ortsbezeichnung angegeben", "Bitte geben Sie eine Ortsbezeichnung für den Ort ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtOrtsbezeichnung.Focus()
            Return False
        End If

        ' The duplicate-name check runs only for unsaved places, whose GUID is blank or equals
        ' Guid.Empty. A duplicate is allowed if the user answers Yes.
        If Me.GUID_Ort.Trim = "" OrElse clsGlobalFunctions.GUID_Equal(Me.GUID_Ort, Guid.Empty.ToString) Then
            If Functions.Exist_tblGeometrie_Ortsbezeichnung(_App, txtOrtsbezeichnung.Value.Trim) Then
                If clsTaskDialog.ZeigeMeldung(Nothing, "Ortsbezeichnung bereits vorhanden", "Die angegebene Ortsbezeichnung ist bereits in der Datenbank vorhanden." & vbCrLf & vbCrLf & "Möchten Sie diese Ortsbezeichnung trotzdem verwenden?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    txtOrtsbezeichnung.Focus()
                    Return False
                End If
            End If
        End If

        ' The validity dates are checked only after the further-data section has been loaded and
        ' only when the Gueltigkeit view option is on. If either date is empty, no comparison is
        ' made.
        If _DataLoaded_WeitereDaten Then
            If _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit Then
                If DatumWert(Me.txtGueltigAb) IsNot Nothing AndAlso DatumWert(Me.txtGueltigBis) IsNot Nothing Then
                    ' The comparison is strict. For example, Gültig ab 01.03 and Gültig bis 01.03
                    ' give equal ticks and are rejected.
                    If Not DatumWert(Me.txtGueltigAb).Value.Ticks < DatumWert(Me.txtGueltigBis).Value.Ticks Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Gültigkeitszeitraum", "Der Wert im Feld [Gültig bis] muss größer sein als der Wert im Feld [Gültig ab].", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If
        End If

        If _DataLoaded_WeitereDaten Then
            If _App.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail AndAlso _App.Optionen.ViewControlSettingsOrte.IsGueltigkeit Then
                ' The Biberrevier rules apply only when the Biberrevierdetail field holds a number
                ' greater than 0. An empty field skips them.
                If Wert(Me.txtBiberrevierdetail).Trim <> "" Then
                    If CInt(Wert(Me.txtBiberrevierdetail).Trim) > 0 Then

                        If DatumWert(Me.txtGueltigAb) Is Nothing Then
                            ' A missing Gültig ab is reported for new places and for places whose
                            ' stored record already has one. An existing place saved without a
                            ' start date may stay without one.
                            If _Ort.Gueltig_Ab IsNot Nothing OrElse clsGlobalFunctions.GUID_Empty(Me._Ort.GUID_Ort) Then
                                clsTaskDialog.ZeigeMeldung(Nothing, "Datum »Gültig ab« fehlt", "Ein Biberrevierelement muss ein Datum im Feld [Gültig ab] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Return False
                            End If
                        End If

                        ' The place status picks the end-date rule. Statuses other than the three
                        ' listed here have no end-date rule.
                        Select Case CInt(Wert(Me.txtOrtsstatus).Trim)
                            Case clsApplicationData.eApplicationOrtsstatus.Orig
                                If DatumWert(Me.txtGueltigBis) IsNot Nothing Then
                                    ' Orig status forbids Gültig bis for new places and for places
                                    ' that had no stored end date. A stored place that already has
                                    ' an end date keeps passing.
                                    If _Ort.Gueltig_Bis Is Nothing OrElse clsGlobalFunctions.GUID_Empty(Me._Ort.GUID_Ort) Then
                                        clsTaskDialog.ZeigeMeldung(Nothing, "Datum »Gültig bis« nicht erlaubt", "Dieses Biberrevierelement darf kein Datum im Feld [Gültig bis] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Return False
                                    End If
                                End If

                            Case clsApplicationData.eApplicationOrtsstatus.Verwaist,
                                clsApplicationData.eApplicationOrtsstatus.Verschollen
                                ' Verwaist and Verschollen require Gültig bis, with the same
                                ' exception reversed: a stored place that never had an end date is
                                ' not blocked.
                                If DatumWert(Me.txtGueltigBis) Is Nothing Then
                                    If _Ort.Gueltig_Bis IsNot Nothing OrElse clsGlobalFunctions.GUID_Empty(Me._Ort.GUID_Ort) Then
                                        clsTaskDialog.ZeigeMeldung(Nothing, "Datum »Gültig bis« fehlt", "Dieses Biberrevierelement muss ein Datum im Feld [Gültig bis] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Return False
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
        End If

        ' The FFH monitoring checks run only after that section has been loaded. In the ID fields,
        ' 0 stands for no selection.
        If _DataLoaded_FFHMonitoring Then
            ' A place may carry a monitoring species or a monitoring habitat type, not both. For
            ' example, 5 and 0 passes, but 5 and 7 fails.
            If CInt(Wert(Me.txtIDArtFFHBFN)) > 0 AndAlso CInt(Wert(Me.txtIDLRTFFHBFN)) > 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Monitoring-Art und Monitoring-LRT zugleich", "Ein Ort darf nur einen Wert im Feld [Monitoring Art] oder im Feld [Monitoring LRT] aufweisen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' A monitoring area marked Erloschen with Ersatz needs a loss date and a loss-reason
            ' value other than "0".
            If CInt(Wert(Me.txtErloschen)) = clsApplicationData.eApplicationErloschen.Ersatz Then
                If DatumWert(Me.txtVerlustzeitpunkt) Is Nothing Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Verlustzeitpunkt angegeben", "Bitte geben Sie einen Verlustzeitpunkt für die erloschene Monitoring-Fläche an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                If Wert(Me.txtVerlustgruende).Trim = "0" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Verlustgründe angegeben", "Bitte geben Sie die Verlustgründe für die erloschene Monitoring-Fläche an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

            If Wert(Me.txtVerlustgruende).Trim <> "2249" Then
                If DatumWert(Me.txtErsatzzeitpunkt) IsNot Nothing AndAlso txtKennungErsatzflaeche.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ortskennung der Ersatzfläche", "Bitte geben Sie die Ortskennung BfN der Ersatzfläche an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
            If txtKennungErsatzflaeche.Value.Trim <> "" AndAlso DatumWert(Me.txtErsatzzeitpunkt) Is Nothing Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ersatzzeitpunkt angegeben", "Bitte geben Sie den Ersatzzeitpunkt an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        ' The reason is reset on each call, so a reason entered during an earlier failed or
        ' cancelled attempt does not carry over.
        _TempEditIDOrtFFHBFN = ""
        If Me.Application.Optionen.ViewSettings.IsShowGebieteFFH Then
            If _DataLoaded_FFHMonitoring Then
                ' A reason is asked for only when a BfN ID was already stored and the field now
                ' differs, ignoring case and surrounding spaces. For example, "AB12" against "
                ' ab12" gives no prompt.
                If Me.Ort.ID_Ort_FFH_BfN.Trim <> "" Then
                    If Me.Ort.ID_Ort_FFH_BfN.Trim.ToLower <> Me.txtIDOrtFFHBFN.Value.Trim.ToLower Then
                        Using InputBox As New frmInputExt("Ortskennung BfN ändern", "Bitte geben Sie einen Grund für die Änderung der Ortskennung (BfN) an:", "")
                            InputBox.HeaderText = "Grund der Änderung"
                            InputBox.IsShowCaption = True
                            InputBox.IsShowHeader = True
                            InputBox.IsMultiLine = True
                            InputBox.Height = 220

                            ' Cancelling the dialog or leaving the reason blank makes CanStore
                            ' return False, so no save follows.
                            If InputBox.ShowDialog(Me) <> DialogResult.OK Then
                                Return False
                            End If

                            If InputBox.Value.Trim = "" Then Return False

                            ' The trimmed reason stays in _TempEditIDOrtFFHBFN after the dialog is
                            ' disposed.
                            _TempEditIDOrtFFHBFN = InputBox.Value.Trim
                        End Using
                    End If
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns False and changes nothing when no place is loaded, the place is unsaved, or the user
    ''' lacks the add right.
    ''' </summary>
    Public Function Ort_Copy() As Boolean
        If Me.Ort Is Nothing Then Return False
        If Me.Ort.GUID_Ort.Trim = "" Then Return False
        If Not _App.User.HasRights(clsEnums.eUserRights.Orte_Add, "", "") Then Return False

        ' The source GUID is kept in _GUID_Ort_Copy before the record's GUID is deleted.
        _GUID_Ort_Copy = Me.Ort.GUID_Ort
        ' With its GUID deleted and ID_Owner set to 0, the copy is unsaved and not official, so
        ' CanStore treats it as new.
        Me.Ort.GUID_Ort_Delete()
        Me.Ort.ID_Owner = 0

        ' Clearing _GUID_Ort as well makes permission checks and the buttons treat the form as
        ' adding a place.
        _GUID_Ort = ""

        RefreshButtons()

        If _Ort.GUID_Ort.Trim = "" Then
            Me.Text = "Ort hinzufügen"
        Else
            Me.Text = "Ort bearbeiten"
        End If

        ' The map details control is reconfigured and reloaded with the copied place, then the
        ' geometry data is refreshed.
        Gebiete_Details.Map_StatusBarVisible = False
        Gebiete_Details.Map_ToolBarVisible = True

        Gebiete_Details.RegistryType = "OrtBearbeiten"
        Gebiete_Details.LoadOrt(Me.Ort)
        Gebiete_Details.RefreshGrid(True)

        RefreshGeometryData()

        Return True
    End Function
#End Region

#Region "Offiziell/Unveränderbar"
    ''' <summary>
    ''' Toggles the official state by switching Ort.ID_Owner between 0 and the current user's owner
    ''' ID, then stores the record.
    ''' </summary>
    Private Sub SetOffiziellItem()
        Dim Msg As String = ""

        ' Exits silently for an unsaved place, for a user with no owner ID (0), or without the
        ' Orte_SetOffiziell right.
        If clsGlobalFunctions.GUID_Empty(_GUID_Ort) Then Exit Sub
        If _App.UserRights.ID_Owner = 0 Then Exit Sub
        If Not _App.User.HasRights(clsEnums.eUserRights.Orte_SetOffiziell, "", "") Then Exit Sub

        ' The Offiziell_Ort entry of _OrtRibbon is cleared before CanEdit is asked. RefreshButtons
        ' runs on both the failure path and the success path.
        _OrtRibbon(clsOrtRibbon.eOrtRibbon.Offiziell_Ort) = False
        If Not Me.Ort.CanEdit(Msg) Then
            clsTaskDialog.ZeigeMeldung(_App.System.MainWindow, "Bearbeitung nicht möglich", Msg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            RefreshButtons()
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before storing starts.
        System.Windows.Forms.Application.DoEvents()

        If Me.Ort.ID_Owner = 0 Then
            'Offiziell machen
            Me.Ort.ID_Owner = _App.UserRights.ID_Owner
            Store(True)
        Else
            'Offiziell aufheben
            If Me.Ort.ID_Owner = _App.UserRights.ID_Owner Then
                Me.Ort.ID_Owner = 0
                Store(True)
            End If
        End If

        Gebiete_Details.RefreshGrid(True)

        ' Listeners get the event after every call that passes the CanEdit check, whether or not
        ' the owner changed.
        RaiseEvent OffiziellStatusChanged(Me.Ort)

        Cursor.Current = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        RefreshButtons()
    End Sub

    ''' <summary>
    ''' can_lock is read from Me.Ort before the guard checks, so Me.Ort must not be Nothing even
    ''' when the method exits early.
    ''' </summary>
    Private Sub SetLockStatus()
        Dim can_lock As Boolean = Not Me.Ort.IsLocked

        If clsGlobalFunctions.GUID_Empty(_GUID_Ort) Then Exit Sub
        If Not _App.UserRights.AllowLockItems Then Exit Sub
        If Not _App.User.HasRights(clsEnums.eUserRights.Orte_SetLocked, "", "") Then Exit Sub

        ' The Locked_Ort entry of _OrtRibbon is cleared first, and RefreshButtons at the end
        ' rebuilds the buttons.
        _OrtRibbon(clsOrtRibbon.eOrtRibbon.Locked_Ort) = False

        Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If can_lock Then
            ' Before locking, pending edits are stored only if CanStore passes. The lock dialog
            ' opens either way.
            If Me.CanStore Then Store(True)

            ' The lock itself is created through frmEditLockStatus for this single place GUID. The
            ' dialog result is not examined.
            Using EditLockStatus As New frmEditLockStatus
                With EditLockStatus
                    .Application = _App
                    .ID_Entity = clsEnums.eLockEntity.Ort
                    .GUIDs_Clear()
                    .GUID_Add(Me.GUID_Ort)
                    .ShowDialog(Me)
                End With
            End Using
        Else
            ' Declining resets the cursor and the buttons and returns, so no grid refresh and no
            ' LockStatusChanged event take place.
            If clsTaskDialog.ZeigeMeldung(Me, "Änderungsschutz ausschalten?", "Möchten Sie den Änderungsschutz für diesen Ort wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Cursor.Current = Cursors.Default : RefreshButtons() : Return
            ' Unlocking deletes the lock entry for this GUID directly, with no further dialog.
            _App.NetObjects.LockItems.Item_Delete(_GUID_Ort)
        End If

        ' The grid refresh and LockStatusChanged follow locking in every case, and unlocking only
        ' when the user confirms.
        Gebiete_Details.RefreshGrid(True)

        RaiseEvent LockStatusChanged(Me.Ort)

        Cursor.Current = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        RefreshButtons()
    End Sub
#End Region

#Region "Suchen/Anzeigen"
    ''' <summary>
    ''' Does nothing unless CanEdit is true. On OK, the chosen entry's display text, trimmed,
    ''' replaces txtHerkunftsbezeichnung.Value.
    ''' </summary>
    Public Sub SearchHerkunft()
        If Not CanEdit Then Exit Sub

        Using SearchForm As New frmListSearch("", "")
            ' The list shows one column, the display member of the Herkunftsbezeichnungen dataset,
            ' with single selection. That same column is read back after OK.
            _App.NetObjects.Functions.SetStyle_ListSearch(SearchForm, _App)

            With SearchForm
                .SortedColumn = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsbezeichnungen)
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsbezeichnungen, False)
                .IndexColumn = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsbezeichnungen)
                .HeaderTitle = "Herkunftsbezeichnung übernehmen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsbezeichnungen))
                .MultiSelect = False
            End With

            If SearchForm.ShowDialog(Me) = DialogResult.OK Then
                Me.txtHerkunftsbezeichnung.Value = SearchForm.SelectedValue(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsbezeichnungen)).ToString.Trim
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Lets the user pick one animal species and writes its ID to txtArt.Tag and its name, in the
    ''' configured display mode, to txtArt.Value.
    ''' </summary>
    Public Sub SearchArt()
        Dim SearchForm As UserControls.DevEx.frmSearchArt
        Dim ID_Art As Integer = 0
        Dim ID_Art_Orig As Integer = 0

        If Not CanEdit Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' The search form is created once, cached in _App.Objects and reused on later calls. Its
        ' filter settings are therefore reset each time before RefreshForm.
        If Not _App.Objects.Exists(clsApplication_Objects.eObjects.FormSearchArt) Then
            SearchForm = New UserControls.DevEx.frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.FormSearchArt, SearchForm)
        End If

        SearchForm = _App.Objects.GetObject(clsApplication_Objects.eObjects.FormSearchArt)

        With SearchForm
            .UseFilterArtentyp = True
            .CanSearchChilds = False
            .Kategorie_Init = eKategorie.Tierart
            .Kategorie_Locked = False
            .Include_DummyArt = False
            .Include_Negativnachweis = False
            .Include_NichtKartiert = False
            .Root_SystemCode = ""
            .Root_Gruppe = 0
            .MultiSelect = False
            .RefreshForm()

            Cursor.Current = Cursors.Default

            ' The dialog is owned by the application main window, not by this form.
            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
                ID_Art = .Selected_ID_Art
            End If
        End With

        ' An ID of 0 means the dialog was cancelled or nothing was chosen, and the field stays
        ' unchanged.
        If ID_Art = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        Else
            ' CheckSelectedArt may return a different ID than the selected one. In that case the
            ' returned ID is used for both the tag and the name.
            ID_Art_Orig = _App.NetObjects.Functions.CheckSelectedArt(_App, ID_Art)
            If ID_Art_Orig <> ID_Art Then
                ID_Art = ID_Art_Orig
            End If

            txtArt.Tag = ID_Art

            ' A display mode not listed here leaves txtArt.Value unchanged while txtArt.Tag
            ' already holds the new ID.
            Select Case _App.Optionen.Options.ArtDisplayModus
                Case eArtDisplayModus.BirdBase
                    txtArt.Value = _App.NetObjects.ArtData.ArtData(ID_Art).Art_BirdBase

                Case eArtDisplayModus.Deutsch
                    txtArt.Value = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Deutsch

                Case eArtDisplayModus.Wissenschaftlich
                    txtArt.Value = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich

                Case eArtDisplayModus.DB
                    txtArt.Value = _App.NetObjects.ArtData.ArtData(ID_Art).Art_German

                Case eArtDisplayModus.Subgenus
                    txtArt.Value = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Subgenus

                Case eArtDisplayModus.SubgenusAutor
                    txtArt.Value = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Subgenus_Autor

                Case eArtDisplayModus.WissenschaftlichAutor
                    txtArt.Value = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich_Autor
            End Select

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Lets only users in the Admin group change the BfN ID of a saved place, after a warning that
    ''' the user must confirm.
    ''' </summary>
    Private Sub Edit_IDOrtBfN()
        If Me.Ort Is Nothing Then Exit Sub
        If Me.Ort.GUID_Ort.Trim = "" Then Exit Sub

        If Not _App.User.UserGroup = clsEnums.eUserGroup.Admin Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion." & vbCrLf & vbCrLf & "Das bearbeiten von bereits gespeicherten Ortskennungen für das BfN ist nur unter dem Login 'Admin' möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Any answer other than Yes ends the method without showing the input form.
        If clsGlobalFunctions.ShowTaskDialog(Me, "MultiBaseCS", "Achtung! Änderung einer bereits vorhandenen Ortskennung", TaskDialogIcon.Warning, "Durch die Änderung einer bereits vorhandenen Ortskennung für das BfN können neue Datensätze nicht mehr zu den bereits gelieferten Stichprobenflächen zugeordnet werden." & vbCrLf & vbCrLf & "Möchten Sie die Ortskennung BfN wirklich bearbeiten?", TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 250, "", TaskDialogIcon.Information) <> Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub

        Using InputForm As New frmInputExt(_App.Version.AppTitle, "Ortskennung BfN", txtIDOrtFFHBFN.Value.Trim)
            InputForm.HeaderText = "Ortskennung BfN bearbeiten"
            InputForm.IsShowHeader = True
            InputForm.IsMultiLine = False
            InputForm.Height = 150

            If InputForm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' Only the text box changes here. When the form is saved, CanStore sees a difference
            ' from the stored ID and asks for a reason when the FFH view setting is on and the
            ' monitoring section is loaded.
            txtIDOrtFFHBFN.Value = InputForm.Value.Trim
        End Using
    End Sub
#End Region
End Class
End Namespace
