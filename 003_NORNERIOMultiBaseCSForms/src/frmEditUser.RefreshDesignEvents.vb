' Dialog logic for creating or editing a user account, working on the form's User object and the
' shared _App services. RefreshDesign copies User's rights into the controls, then locks any right
' that the chosen user group fixes, and shows the panel chosen by Modus. The OK handler checks the
' input, writes the controls back into User and calls Store. The origin buttons and the
' public-directory search change User directly and then redraw the form. ClearData sets _IsLoaded
' to False, so group changes in the combo do not redraw the form until _IsLoaded is set to True
' again.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditUser
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Picks which right-hand panel RefreshDesign shows and which mode button it checks. Only these
    ''' three values are handled there; any other Modus value leaves panels and buttons as they
    ''' were.
    ''' </summary>
    Private Enum eModus
        UserRights = 1
        UserLoginLogs = 2
        UserEditLogs = 3
    End Enum

#Region "Member"

#End Region

#Region "Controls"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds the whole rights view from User and the selected group. Calling it again is
    ''' harmless, because each pass sets every state it uses, so the mode buttons, the group combo
    ''' and the public-directory flow all just call it again.
    ''' </summary>
    Private Sub RefreshDesign()

        ' The group is taken from the combo and pushed into User first, so the group defaults
        ' looked up below and the value written back into the combo further down all use the newly
        ' chosen group.
        Dim UserGroup As clsEnums.eUserGroup = cboUserGroup.Value
        User.UserGroup = UserGroup

        'Standard-Sichtbarkeit
        txtUserName.IsReadOnly = False
        txtLogin.IsReadOnly = False
        cboUserGroup.IsReadOnly = False

        cboListCount.IsReadOnly = False
        cboListCount.Enabled = True

        cboHerkunftModus.IsReadOnly = True
        cboHerkunftModus.Enabled = False

        chkNoFalse.Enabled = True
        chkChangePWD.Enabled = True
        chkSQLSelect.Enabled = True
        chkSQLUpdate.Enabled = True
        chkDisableUserSQL.Enabled = True
        txtUserSQL.Enabled = True

        If User.Login.Trim.ToLower = "admin" Then
            txtLogin.IsReadOnly = True
            txtUserName.IsReadOnly = True
            cboUserGroup.IsReadOnly = True
        End If


        'Rechte zuordnen ---------------------------
        With User
            ' Stored rights are shown first. Any right the group fixes is then overwritten and
            ' disabled by the lookups below, so the user's own value survives only where the group
            ' leaves it open.
            chkChangePWD.Checked = .ChangePWD
            chkExport.Checked = .Export
            chkExportMBCS.Checked = .ExportMBCS
            chkFFHMonitoring.Checked = .FFHMonitoring
            chkImport.Checked = .Import
            chkNoIntern.Checked = .NoIntern
            chkNoFalse.Checked = .NoFalse
            chkOnlyProtected.Checked = .OnlyProtect
            chkSQLSelect.Checked = .SQLSelect
            chkSQLUpdate.Checked = .SQLUpdate
            cboListCount.Value = .MaxListe
            cboHerkunftModus.Value = .Herkunft_Mode
            cboUserGroup.Value = .UserGroup
            chkDisableUserSQL.Checked = .CanDisableUserSQL
            chkDisableHerausgabe.Checked = .CanDisableHerausgabe
            chkEditKorrekturItems.Checked = .EditKorrekturItems
        End With
        '--------------------------------------------

        'Rechte vorgeben.
        Dim Result As Integer

        ' A result of -1 or lower means the group has no fixed default, so the box stays editable.
        ' Any other value is turned into a Boolean and locked. For example, 0 gives unchecked and
        ' disabled, 1 gives checked and disabled, and -1 keeps User.CanDisableHerausgabe and
        ' enables the box. The blocks that follow use the same pattern for each remaining right.
        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.DisableHerausgabe)
        If Result > -1 Then
            chkDisableHerausgabe.Checked = CBool(Result)
            chkDisableHerausgabe.Enabled = False
        Else
            chkDisableHerausgabe.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.EditKorrekturItems)
        If Result > -1 Then
            chkEditKorrekturItems.Checked = CBool(Result)
            chkEditKorrekturItems.Enabled = False
        Else
            chkEditKorrekturItems.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.Export)
        If Result > -1 Then
            chkExport.Checked = CBool(Result)
            chkExport.Enabled = False
        Else
            chkExport.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.ExportMBCS)
        If Result > -1 Then
            chkExportMBCS.Checked = CBool(Result)
            chkExportMBCS.Enabled = False
        Else
            chkExportMBCS.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.Import)
        If Result > -1 Then
            chkImport.Checked = CBool(Result)
            chkImport.Enabled = False
        Else
            chkImport.Enabled = True
        End If


        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.FFHMonitoring)
        If Result > -1 Then
            chkFFHMonitoring.Checked = CBool(Result)
            chkFFHMonitoring.Enabled = False
        Else
            chkFFHMonitoring.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.NoIntern)
        If Result > -1 Then
            chkNoIntern.Checked = CBool(Result)
            chkNoIntern.Enabled = False
        Else
            chkNoIntern.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.NoFalse)
        If Result > -1 Then
            chkNoFalse.Checked = CBool(Result)
            chkNoFalse.Enabled = False
        Else
            chkNoFalse.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.OnlyProtected)
        If Result > -1 Then
            chkOnlyProtected.Checked = CBool(Result)
            chkOnlyProtected.Enabled = False
        Else
            chkOnlyProtected.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.SQLUpdate)
        If Result > -1 Then
            chkSQLUpdate.Checked = CBool(Result)
            chkSQLUpdate.Enabled = False
        Else
            chkSQLUpdate.Enabled = True
        End If

        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.SQLSelect)
        If Result > -1 Then
            chkSQLSelect.Checked = CBool(Result)
            chkSQLSelect.Enabled = False
        Else
            chkSQLSelect.Enabled = True
        End If

        ' For origins, the default is not a flag. It is written straight into the mode combo as
        ' its value, and the combo is locked.
        Result = _App.User.GetUserGroupDefaultRightsData(UserGroup, clsEnums.eUserGroupDefaultData.UseHerkuenfte)
        If Result > -1 Then
            cboHerkunftModus.IsReadOnly = True
            cboHerkunftModus.Enabled = False
            cboHerkunftModus.Value = Result
        Else
            cboHerkunftModus.IsReadOnly = False
            cboHerkunftModus.Enabled = True
        End If


        ' Comes after the standard enabling at the top, so an admin-group user always ends up with
        ' the change-password box disabled, whatever was set earlier.
        If UserGroup = clsEnums.eUserGroup.Admin_3 Then
            chkChangePWD.Enabled = False
        Else
            chkChangePWD.Enabled = True
        End If


        ' A guest is capped at 100 list entries, which overrides the MaxListe value loaded above.
        ' Guests also cannot edit origins or their user SQL, and the SQL-disable right is forced
        ' off.
        If UserGroup = clsEnums.eUserGroup.Gast_1 Then ''' Gast '''''''''''''''''''''
            cboListCount.Value = 100
            cboListCount.Enabled = False
            cmdHerkunftAdd.Enabled = ButtonEnabled.False
            cmdHerkunftClear.Enabled = ButtonEnabled.False
            cmdHerkunftDelete.Enabled = ButtonEnabled.False

            txtUserSQL.IsReadOnly = True
            chkDisableUserSQL.Checked = False
            chkDisableUserSQL.Enabled = False
        Else
            cboListCount.Enabled = True
            cmdHerkunftAdd.Enabled = ButtonEnabled.True
            cmdHerkunftClear.Enabled = ButtonEnabled.True
            cmdHerkunftDelete.Enabled = ButtonEnabled.True

            txtUserSQL.IsReadOnly = False
            chkDisableUserSQL.Enabled = True
        End If

        ' Searching the public directory is offered only while the user has not been saved yet
        ' (ID_User is 0). The click handler checks this again.
        cmdAddUserPublicDirectory.Visible = (User.ID_User = 0)

        ' Owner 1511 is the value set when a user is taken from the public directory. Such users
        ' keep their imported name, and so does the admin login.
        txtUserName.IsReadOnly = (User.ID_Owner = 1511) OrElse User.Login.Trim.ToLower = "admin"

        ' The cmdOffiziell marker is shown, checked, only for owner 1511. For every other owner,
        ' including 0 or less, it is hidden.
        If User.ID_Owner > 0 Then


            If User.ID_Owner = 1511 Then
                cmdOffiziell.Checked = ButtonCheckState.Checked
                cmdOffiziell.Visible = True
            Else
                cmdOffiziell.Visible = False
            End If

        Else
            cmdOffiziell.Visible = False
        End If


        ' Exactly one of the three panels stays visible, and its mode button is the only one
        ' checked.
        Select Case Modus
            Case eModus.UserRights

                PanelRightRechte.Visible = True
                PanelRightEditLogs.Visible = False
                PanelRightLoginLogs.Visible = False

                cmdModeRights.Checked = ButtonCheckState.Checked
                cmdModeLoginLog.Checked = ButtonCheckState.Unchecked
                cmdModeEditLog.Checked = ButtonCheckState.Unchecked

            Case eModus.UserEditLogs

                PanelRightRechte.Visible = False
                PanelRightEditLogs.Visible = True
                PanelRightLoginLogs.Visible = False

                cmdModeRights.Checked = ButtonCheckState.Unchecked
                cmdModeLoginLog.Checked = ButtonCheckState.Unchecked
                cmdModeEditLog.Checked = ButtonCheckState.Checked

            Case eModus.UserLoginLogs

                PanelRightRechte.Visible = False
                PanelRightEditLogs.Visible = False
                PanelRightLoginLogs.Visible = True

                cmdModeRights.Checked = ButtonCheckState.Unchecked
                cmdModeLoginLog.Checked = ButtonCheckState.Checked
                cmdModeEditLog.Checked = ButtonCheckState.Unchecked

        End Select

    End Sub

    ''' <summary>
    ''' Puts every field back to the new-user defaults. Note the defaults that are not blank:
    ''' EditKorrekturItems on, origin mode ReduceRights, 10000 list entries and group Erfasser_2.
    ''' </summary>
    Private Sub ClearData()

        _IsLoaded = False

        txtAbteilung.Value = ""
        txtDomainUser.Value = ""
        txteMail.Value = ""
        txtKennwort1.Value = ""
        txtKennwort2.Value = ""
        txtLogin.Value = ""
        txtTelefon.Value = ""
        txtUserName.Value = ""
        txtUserSQL.Value = ""

        chkDisableUserSQL.Checked = False
        chkDisableHerausgabe.Checked = False
        chkChangePWD.Checked = False
        chkExport.Checked = False
        chkExportMBCS.Checked = False
        chkFFHMonitoring.Checked = False
        chkImport.Checked = False
        chkNoIntern.Checked = False
        chkNoFalse.Checked = False
        chkOnlyProtected.Checked = False
        chkSQLSelect.Checked = False
        chkSQLUpdate.Checked = False
        chkEditKorrekturItems.Checked = True

        cboHerkunftModus.Value = clsEnums.eModeHerkunft.ReduceRights
        cboListCount.Value = 10000

        cboUserGroup.Value = clsEnums.eUserGroup.Erfasser_2

        lstHerkuenfte.Items.Clear()

        ' Removing the data sources empties both log grids, so no log of the previous user stays
        ' on screen.
        GridGroupingControlEditLogs.DataSource = Nothing
        GridGroupingControlLoginLogs.DataSource = Nothing
    End Sub

#End Region

#Region "Events"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub


    ''' <summary>
    ''' Ignores group changes made while loading or clearing. After that, each change immediately
    ''' reapplies that group's locks and defaults.
    ''' </summary>
    Private Sub cboUserGroup_ValueChanged() Handles cboUserGroup.ValueChanged
        If _IsLoaded Then RefreshDesign()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, setting focus on the field at
    ''' fault. User is written only after all checks pass, and the dialog closes only if Store
    ''' succeeds.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim strErrMsg As String = ""
        Dim blnSuccess As Boolean

        ' An empty GUID_User marks a new user. Only new users must give a name, a login and a
        ' password. When an existing user is edited, empty password fields leave the stored
        ' password as it is.
        If User.GUID_User.Trim = "" Then

            If txtUserName.Value.Trim = "" Then
                MessageBox.Show("Es wurde kein vollständiger Name für den neuen Benutzer eingegeben. Bitte geben Sie den vollständigen Namen für den Benutzer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtUserName.Focus()
                Exit Sub
            End If

        End If


        If User.GUID_User.Trim = "" Then

            If txtLogin.Value.Trim = "" Then
                MessageBox.Show("Es wurde kein Anmeldename für den neuen Benutzer eingegeben. Bitte geben Sie den Anmeldename für den Benutzer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtLogin.Focus()
                Exit Sub
            End If

        End If

        If User.GUID_User.Trim = "" Then

            If txtKennwort1.Value.Trim = "" Then
                MessageBox.Show("Es wurde kein Kennwort für den neuen Benutzer eingegeben. Bitte geben Sie ein Kennwort für den Benutzer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtKennwort1.Focus()
                Exit Sub
            End If

        End If

        ' The match check runs whenever a first password is typed, new user or not. On a mismatch
        ' only the second field is cleared, so the user re-enters just the confirmation.
        If txtKennwort1.Value <> "" Then

            If txtKennwort1.Value <> txtKennwort2.Value Then
                MessageBox.Show("Die eingegebenen Kennwörter stimmen nicht überein. Geben Sie das neue Kennwort in beide Textfelder ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtKennwort2.Value = ""
                txtKennwort2.Focus()
                Exit Sub
            End If

        End If

        'Prüfe, ob Login verfügbar.
        strErrMsg = User.CanUseLoginMsg(txtLogin.Value.Trim)
        ' A non-empty message from CanUseLoginMsg means the trimmed login cannot be used. The
        ' message is shown as given and nothing is saved.
        If Not (strErrMsg.Trim = "") Then
            MessageBox.Show(strErrMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        With User
            ' The password is replaced only when one was typed. With both fields empty the
            ' existing password stays.
            If txtKennwort1.Value <> "" Then .SetNewPassword(txtKennwort1.Value, True)

            .Login = txtLogin.Value.Trim
            .Abteilung = txtAbteilung.Value.Trim
            .ChangePWD = chkChangePWD.Checked

            'neuen Domaineuser zuweisen, wenn dieser als Input angegeben wurde.
            If Not (.DomainUser.Trim.ToLower = txtDomainUser.Value.Trim.ToLower) Then

                ' The comparison above trims and ignores case, so SetNewWindowsUser runs only on a
                ' real change, not when the field differs from the stored value just by case or
                ' spaces.
                .SetNewWindowsUser(txtDomainUser.Value.Trim)

            End If

            .EMail = txteMail.Value.Trim
            .Export = chkExport.Checked
            .ExportMBCS = chkExportMBCS.Checked
            .EditKorrekturItems = chkEditKorrekturItems.Checked
            .FFHMonitoring = chkFFHMonitoring.Checked
            .Import = chkImport.Checked
            .MaxListe = cboListCount.Value
            .NoIntern = chkNoIntern.Checked
            .NoFalse = chkNoFalse.Checked
            .OnlyProtect = chkOnlyProtected.Checked
            .SQLSelect = chkSQLSelect.Checked
            .SQLUpdate = chkSQLUpdate.Checked
            .Herkunft_Mode = cboHerkunftModus.Value
            .Telefon = txtTelefon.Value.Trim
            ' Unlike the other text fields, the user SQL is saved without trimming.
            .UserSQL = txtUserSQL.Value
            .CanDisableUserSQL = chkDisableUserSQL.Checked
            .CanDisableHerausgabe = chkDisableHerausgabe.Checked
            .UserGroup = cboUserGroup.Value

            'Wenn ein User aus der öffentlichen Anmelde-Datenbank stammt lasse den Namen unberührt.
            If Not (.ID_Owner = 1511) Then .UserName = txtUserName.Value.Trim

            blnSuccess = .Store(strErrMsg)

        End With

        If blnSuccess Then
            ' Keeps the saved user's GUID in _GUID_User after a successful save, including the
            ' GUID of a newly created user, and closes with OK.
            _GUID_User = User.GUID_User
            DialogResult = DialogResult.OK
            Close()
        Else
            If strErrMsg <> "" Then strErrMsg = vbNewLine & vbNewLine & strErrMsg
            MessageBox.Show("Die Daten konnten nicht gespeichert werden." & strErrMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Opens frmUserManagement. Only a confirmed choice replaces the domain user text, and the
    ''' Windows account itself changes only when OK is pressed.
    ''' </summary>
    Private Sub txtDomainUser_ButtonClick() Handles txtDomainUser.ButtonClick

        Dim frm As New frmUserManagement

        If frm.ShowDialog(Me) = DialogResult.OK Then

            'Schreibe den eingegebenen Domainuser in die Textbox.
            txtDomainUser.Value = frm.SelectedUserName

        End If

    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        _App.System.ShowHelp(clsEnums.eHelpContext.Benutzerverwaltung, "")
    End Sub

    ''' <summary>
    ''' Setting Cancel keeps the form's caption help button from entering WinForms help mode, so it
    ''' opens the same help topic as the footer button.
    ''' </summary>
    Private Sub frmEditUser_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        _App.System.ShowHelp(clsEnums.eHelpContext.Benutzerverwaltung, "")
        e.Cancel = True
    End Sub

#Region "Herkunftsorte"
    ''' <summary>
    ''' Opens a multi-select search of all origins, minus those already assigned to User, and adds
    ''' each chosen origin to User. The list is redrawn afterwards even if the dialog was cancelled.
    ''' </summary>
    Private Sub cmdHerkunftAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHerkunftAdd.Click

        Using frmDialog As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Dim lstColumns As New List(Of String)
        Dim EmptyHerkunftText As String = ""

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Nur den Text anzeigen.
        lstColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

        _App.NetObjects.Functions.SetStyle_ListSearch(frmDialog, _App)

        With frmDialog

            ' If User already has the empty origin, the table is built without an empty entry.
            ' Otherwise the shared EmptyItemText is swapped for a readable label just while the
            ' table is built, then restored, so other combo data sets keep their usual empty text.
            If User.Herkunft_Contains_Empty Then
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, False)
            Else

                EmptyHerkunftText = _App.NetObjects.ComboBoxDatasets.EmptyItemText
                _App.NetObjects.ComboBoxDatasets.EmptyItemText = "- ohne Herkunftsangabe -"
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True)
                _App.NetObjects.ComboBoxDatasets.EmptyItemText = EmptyHerkunftText
            End If


            .IndexColumn = "GUID_Herkunft"
            .HeaderTitle = "Herkunft auswählen..."

            Select Case Application.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                    ' The exclusion list comes from User's origin IN-clause. For MySQL the curly
                    ' braces around the GUIDs are removed; every other database gets the text
                    ' unchanged.
                    .Exclude = User.Herkunft_GUID_Herkunft_IN_SQL.Replace("{", "").Replace("}", "").Trim
                Case Else
                    .Exclude = User.Herkunft_GUID_Herkunft_IN_SQL
            End Select

            .Text = "Text"

            .ShowIndexColumn = False
            .VisibleColumns = lstColumns
            .MultiSelect = True

        End With

        System.Windows.Forms.Cursor.Current = Cursors.Default

        'Anzeigen, berechnen ----
        If frmDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' Only selected values that pass IsGUID are added. Any other value is skipped without
            ' a message.
            For Each ItemB As Object In frmDialog.SelectedValues
                If IsGUID(ItemB.ToString) Then
                    User.Herkunft_Add(ItemB.ToString)
                End If
            Next

        End If

        End Using

        RefreshHerkuenfte()

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdHerkunftClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHerkunftClear.Click

        User.Herkunft_Clear()
        RefreshHerkuenfte()

    End Sub

    ''' <summary>
    ''' Removes only the single item returned by SelectedItem. The method exits without doing
    ''' anything if nothing is selected or if the item's Tag is missing or is not a GUID.
    ''' </summary>
    Private Sub cmdHerkunftDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHerkunftDelete.Click
        Dim itmx As ListViewItem

        If lstHerkuenfte.SelectedItems.Count = 0 Then Exit Sub

        itmx = lstHerkuenfte.SelectedItem

        If itmx.Tag Is Nothing Then Exit Sub

        If IsGUID(itmx.Tag) = False Then Exit Sub

        User.Herkunft_Remove(itmx.Tag.ToString)

        Call RefreshHerkuenfte()

    End Sub
#End Region


#End Region

#Region "Buttons - Private Account"

    ''' <summary>
    ''' Fills a new user from a public-directory entry. The login is preset to the surname, and the
    ''' name is stored as "Surname, Forename". ID_Owner is set to 1511, which later locks the name
    ''' field and keeps the OK handler from overwriting the name.
    ''' </summary>
    Private Sub cmdAddBeobachterPublicDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUserPublicDirectory.Click


        Dim frmM As New NORNERIO.MultiBaseCS.UserControls.frmSearchUserAccount(Application)


        ' The search form is already created at this point, but an existing user (ID_User not 0)
        ' is never replaced.
        If Not (User.ID_User = 0) Then Exit Sub

        With frmM
            .HeaderText = "Benutzer in öffentlichem Verzeichnis suchen"

            If .ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim typData As NORNERIO.MultiBaseCS.UserControls.frmSearchUserAccount.udtBeobachterData? = .BeobachterData

                If typData.HasValue Then
                    GUID_User = typData.Value.GUID_Beobachter
                    With User
                        .UserName = typData.Value.Nachname & ", " & typData.Value.Vorname
                        .Login = typData.Value.Nachname
                        .EMail = typData.Value.EMail
                        .ID_Owner = 1511
                        ' set aside: .Flag_Deleted = False (clsUser has no Flag_Deleted; a new user is not deleted anyway)
                    End With

                    Header.Values.Heading = "Benutzer hinzufügen"

                    ' RefreshData comes first so the fields show the new values. RefreshDesign
                    ' then applies the owner-1511 rules to them: name read-only, marker shown and
                    ' checked, search button hidden only if ID_User changed.
                    Call RefreshData()
                    Call RefreshDesign()

                End If

            End If

        End With
    End Sub

    ''' <summary>
    ''' The marker cannot be toggled by hand. For an owner-1511 user, RefreshDesign sets it back to
    ''' checked before the warning is shown; for any other user a click changes nothing in code.
    ''' </summary>
    Private Sub cmdOffiziell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOffiziell.Click

        If User.ID_Owner = 1511 Then
            RefreshDesign()

            MessageBox.Show("Dieser Benutzer stammt aus dem öffentlichen Verzeichnis von MultiBaseCS." & vbNewLine & vbNewLine & "Sie können diesen Status nicht ändern.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Each mode button only sets Modus and redraws the form. RefreshDesign then does the panel
    ''' switching and checks the matching button.
    ''' </summary>
    Private Sub cmdModeEditLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModeEditLog.Click

        Modus = eModus.UserEditLogs
        RefreshDesign()

    End Sub

    Private Sub cmdModeLoginLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModeLoginLog.Click

        Modus = eModus.UserLoginLogs
        RefreshDesign()

    End Sub

    Private Sub cmdModeRights_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModeRights.Click

        Modus = eModus.UserRights
        RefreshDesign()

    End Sub

#End Region

End Class
