' Manages the rows of a user table in one dialog. The left side lists existing accounts, followed
' by an entry for creating a new one. The right side shows the selected account's login name,
' authentication mode, password, remark, lock status and one checkbox per right. Showing the form
' loads the list, each selection change calls LoadUserData to fill the details from a
' clsDatabaseUser, and the save button writes them back through SaveData. The fields mIDUser and
' mWinGroup carry the active account's ID (0 for a new one) and its group flag between these
' handlers.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports System.Data
Imports System.Windows.Forms

Namespace Components.Forms
Public Class frmEditUser
    '-------------------------------------------------------------------------------
    '--------------------------- DECLARATIONS --------------------------------------
    '-------------------------------------------------------------------------------
    Private mIDUser As Integer = 0
    ''' <summary>
    ''' Whether the Windows name being entered is a group. It is set by the search dialog, by the
    ''' name check or from a loaded account, and is passed to CreateNewUser only when a new account
    ''' is saved.
    ''' </summary>
    Private mWinGroup As Boolean = False
    ''' <summary>
    ''' Maps a right ID to its display text. Each entry becomes one checkbox item whose Tag is the
    ''' key.
    ''' </summary>
    Private mUserRights As Hashtable

    ''' <summary>
    ''' Passed untyped to clsAccess and clsDatabaseUser, which do all the database work.
    ''' </summary>
    Private mConnection As Object = Nothing
    Private mUserTableName As String = ""

    Private mAppTitle As String = ""


    ''' <summary>
    ''' The help data is kept only when the help file exists, so the search dialog receives empty
    ''' strings otherwise.
    ''' </summary>
    Private mHelpTopicIdSearchUser As String = ""
    Private mAppHelpPath As String = ""

    '-------------------------------------------------------------------------------
    '---------------------------- CONSTRUCTOR --------------------------------------
    '-------------------------------------------------------------------------------
    Public Sub New(ByVal Connection As Object, ByVal UserTableName As String, ByVal AppTitle As String, ByVal UserRights As Hashtable, _
    Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "", Optional ByVal HelpTopicIdSearchUser As String = "")
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        '-------------- Add any initialization after the InitializeComponent() call. ---------------
        '-------------- HIER HELPFILE SETZEN ---------------
        mConnection = Connection
        mUserTableName = UserTableName
        mAppTitle = AppTitle
        mUserRights = UserRights

        ' Context help is wired only for an existing file. With a missing or empty path the form
        ' runs without F1 help.
        If IO.File.Exists(AppHelpPath) Then
            mHelpTopicIdSearchUser = HelpTopicIdSearchUser
            mAppHelpPath = AppHelpPath
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' The password boxes start disabled to match the Windows-authentication default, and
        ' optWindowsAuth_CheckedChanged toggles them afterwards.
        txtPass1.Enabled = False
        txtPass2.Enabled = False
        lblPassword2.Enabled = False
        lblPassword.Enabled = False

        '-------------- ImageList für ListView erzeugen ---------------
        Dim oRessources As New NORNERIO.Standard.RessourcenFiles.clsRessourcen()
        Dim oImageList As New ImageList

        ' These image keys are the ImageKey values that FillUsers and UpdateListItem assign, so
        ' renaming one breaks the icons in the account list.
        With oImageList
            .Images.Add("User_Monitor", oRessources.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.User_Monitor))
            .Images.Add("Users", oRessources.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Users))
            .Images.Add("ID_Card", oRessources.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ID_Card))
            .Images.Add("ID_Card_Add", oRessources.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ID_Card_Add))
        End With

        lst_User.SmallImageList = oImageList
        ' Single selection lets the handlers treat SelectedItems(0) as the one active account.
        lst_User.MultiSelect = False
    End Sub

    ''' <summary>
    ''' Leaves the connection, table name and rights unset. They must be assigned through the
    ''' properties before the form is shown, because Shown runs the query on mUserTableName.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    '-------------------------------------------------------------------------------
    '-------------------------------- GET/SET --------------------------------------
    '-------------------------------------------------------------------------------
    Public Property UserRights() As Hashtable
        Get
            Return mUserRights
        End Get
        Set(ByVal Value As Hashtable)
            ' Assigning new rights rebuilds the checkbox list at once, with every box cleared.
            mUserRights = Value
            FillUserRights()
        End Set
    End Property
    Public Property Connection() As Object
        Get
            Return mConnection
        End Get
        Set(ByVal Value As Object)
            mConnection = Value
        End Set
    End Property
    Public Property UserTableName() As String
        Get
            Return mUserTableName
        End Get
        Set(ByVal Value As String)
            mUserTableName = Value
        End Set
    End Property
    Public Property AppTitle() As String
        Get
            Return mAppTitle
        End Get
        Set(ByVal Value As String)
            mAppTitle = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------
    '--------------------------------- PRIVATE -------------------------------------
    '-------------------------------------------------------------------------------
    Private Sub FillUsers(Optional ByVal SelectUserID As Integer = -1)
        ' Reloads the account list sorted by Username and appends the new-user entry with Tag 0.
        ' The row whose ID_User equals SelectUserID is preselected; with the default -1 nothing
        ' matches, so the first entry is selected instead. A selection change raises
        ' SelectedIndexChanged, which loads that account's details.
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim oAccess As New clsAccess()
        Dim strSQL As String
        Dim ds As DataSet

        Dim oRessource As NORNERIO.Standard.RessourcenFiles.clsRessourcen = New NORNERIO.Standard.RessourcenFiles.clsRessourcen

        ' The table name is spliced into the SQL text as given, so it must be a valid table
        ' identifier.
        strSQL = "SELECT * FROM " & mUserTableName & " ORDER BY Username"

        ds = oAccess.GetDataSet(mConnection, strSQL, 0, False, Nothing, True, 0)

        lst_User.Items.Clear()

        Dim intID, intCount As Integer

        For intCount = 0 To ds.Tables(0).Rows.Count - 1
            Dim Item As New ListViewItem

            With Item
                .Tag = ds.Tables(0).Rows(intCount).Item("ID_User")
                .Text = ds.Tables(0).Rows(intCount).Item("Username").ToString()

                ' Chooses the icon, e.g. WinAuth True with WinGroup True gives "Users", WinAuth
                ' True with WinGroup False gives "User_Monitor", and WinAuth False gives "ID_Card"
                ' whatever WinGroup holds.
                If CType(ds.Tables(0).Rows(intCount).Item("WinAuth"), Boolean) Then
                    If CType(ds.Tables(0).Rows(intCount).Item("WinGroup"), Boolean) Then
                        .ImageKey = "Users"
                    Else
                        .ImageKey = "User_Monitor"
                    End If
                Else
                    .ImageKey = "ID_Card"
                End If

                ' ID_User is stored raw in Tag, so its type follows the column. Comparisons
                ' elsewhere therefore go through ToString or IsNumber.
                intID = CType(ds.Tables(0).Rows(intCount).Item("ID_User"), Integer)
                If SelectUserID = intID Then
                    .Selected = True
                End If
            End With

            lst_User.Items.Add(Item)
        Next

        ' The new-user entry is always last and carries Tag 0, the ID that LoadUserData treats as
        ' create mode.
        Dim Item2 As New ListViewItem

        With Item2
            .Tag = 0
            .Text = "Neuer Benutzer"
            .ImageKey = "ID_Card_Add"
        End With

        lst_User.Items.Add(Item2)

        ' With an empty table the only item is the new-user entry, so index 0 still exists and the
        ' form opens in create mode.
        If lst_User.SelectedItems.Count = 0 Then
            lst_User.Items.Item(0).Selected = True
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LoadUserData(ByVal IDUser As Integer)
        ' Shows one account or the blank create form. For ID 0 every field is reset. Otherwise the
        ' account is read through clsDatabaseUser only when its ID differs from mIDUser, so a
        ' repeated call with the same ID keeps whatever has been typed in the fields.
        Me.Cursor = Cursors.WaitCursor
        HG_Details.Cursor = Cursors.WaitCursor
        lst_User.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' For another user or the new-user entry, the rights list is rebuilt with every box
        ' unchecked before that user's rights are applied.
        If IDUser = 0 OrElse IDUser <> mIDUser Then
            lstUserRights.Clear()
            FillUserRights()
        End If
        System.Windows.Forms.Application.DoEvents()

        Dim oRessource As NORNERIO.Standard.RessourcenFiles.clsRessourcen = New NORNERIO.Standard.RessourcenFiles.clsRessourcen()

        If IDUser = 0 Then
            mIDUser = 0
            HG_Details.ValuesPrimary.Heading = "Neuen Benutzer anlegen"
            HG_Details.ValuesPrimary.Image = oRessource.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ID_Card_Add)
            HG_Details.ValuesSecondary.Heading = "Legen Sie hier einen neuen Benutzer für den GMP Assistenten an."

            txtAnmeldename.Text = ""
            txtPass1.Text = ""
            txtPass2.Text = ""
            txtRemark.Text = ""

            ' Setting this raises optWindowsAuth_CheckedChanged only if the option was not already
            ' checked. That handler disables the password boxes and enables the name search and
            ' check buttons.
            optWindowsAuth.Checked = True

            txtAnmeldename.ReadOnly = False
            btnSearchUser.Enabled = True
            btnCheckUserName.Enabled = True
            optDataBaseAuth.Enabled = True
            optWindowsAuth.Enabled = True
            lblPassword.Enabled = True
            lblPassword2.Enabled = True
            ' Delete and lock need a stored row, so both stay off until an account is loaded.
            btnDeleteUser.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            btnLockStatus.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            btnLockStatus.Image = oRessource.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock_Open)
            btnLockStatus.ToolTipBody = "Account sperren"
            ' A new entry starts as a single user. Choosing a group in the search dialog or
            ' through the name check sets the flag again before saving.
            mWinGroup = False

            Me.Cursor = Cursors.WaitCursor
            HG_Details.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            lstUserRights.Enabled = True
            btn_AllOff.Enabled = True
            btn_AllOn.Enabled = True

            Dim intCount As Integer
            Dim oItem As ListViewItem

            ' No right is granted to a new account until a box is checked.
            For intCount = 0 To lstUserRights.Items.Count - 1
                oItem = lstUserRights.Items.Item(intCount)

                If Not oItem Is Nothing Then
                    oItem.Checked = False
                End If
            Next

        Else
            HG_Details.ValuesPrimary.Heading = "Nutzerdaten verwalten"
            HG_Details.ValuesPrimary.Image = oRessource.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ID_Card_Preferences)
            ' The fields, the authentication option and the rights-list state are refreshed only
            ' when LoadUser returns True.
            If IDUser <> mIDUser Then
                mIDUser = IDUser

                Dim oUser As New clsDatabaseUser(mConnection, mUserTableName)

                If oUser.LoadUser(IDUser) Then

                    txtAnmeldename.Text = oUser.Username
                    txtPass1.Text = oUser.Password
                    txtPass2.Text = oUser.Password
                    txtRemark.Text = oUser.Remark

                    mWinGroup = oUser.WindowsGroup

                    ' These assignments can raise optWindowsAuth_CheckedChanged, which re-enables
                    ' the search and check buttons in Windows mode. The lines further down disable
                    ' them again, so they must stay after this block.
                    If oUser.WindowsAuthentification Then
                        optWindowsAuth.Checked = True
                    Else
                        optDataBaseAuth.Checked = True
                    End If

                    ' Admin accounts get their rights list and the all-on/all-off buttons
                    ' disabled, so their boxes cannot be changed here.
                    If oUser.IsAdmin = True Then
                        lstUserRights.Enabled = False
                        btn_AllOff.Enabled = False
                        btn_AllOn.Enabled = False
                    Else
                        lstUserRights.Enabled = True
                        btn_AllOff.Enabled = True
                        btn_AllOn.Enabled = True
                    End If

                End If

                ' An account whose login name is "Admin" cannot be renamed from this form.
                If txtAnmeldename.Text = "Admin" Then
                    txtAnmeldename.ReadOnly = True
                Else
                    txtAnmeldename.ReadOnly = False
                End If

                btnSearchUser.Enabled = False
                btnCheckUserName.Enabled = False

                ' The password labels are disabled for a loaded account, even in database mode
                ' where optWindowsAuth_CheckedChanged enabled them.
                lblPassword2.Enabled = False
                lblPassword.Enabled = False

                btnDeleteUser.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True


                DisplayUserDescription(oUser)

                HG_Details.Cursor = Cursors.WaitCursor

                System.Windows.Forms.Application.DoEvents()

                Dim intCount As Integer
                Dim oItem As ListViewItem

                ' A box is checked only when GetUserRight for that Tag returns ReadWrite; any
                ' other status leaves it unchecked. The second argument 0 matches the one SaveData
                ' passes to SetUserRight.
                For intCount = 0 To lstUserRights.Items.Count - 1
                    oItem = lstUserRights.Items.Item(intCount)

                    If Not oItem Is Nothing Then
                        If oUser.GetUserRight(CInt(oItem.Tag), 0) = clsDatabaseUser.Editing_Status.ReadWrite Then
                            oItem.Checked = True
                        Else
                            oItem.Checked = False
                        End If
                    End If
                Next
            End If
        End If


        Me.Cursor = Cursors.Default
        HG_Details.Cursor = Cursors.Default
        lst_User.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the secondary heading and the lock button for a loaded account. The button image and
    ''' tooltip show the action a click would take; for example, a locked account gets the
    ''' closed-lock image and the unlock tooltip.
    ''' </summary>
    Private Sub DisplayUserDescription(ByRef oUser As clsDatabaseUser)
        Dim strLastLogin As String
        Dim strStatus As String
        Dim oRessource As NORNERIO.Standard.RessourcenFiles.clsRessourcen = New NORNERIO.Standard.RessourcenFiles.clsRessourcen()

        ' The time-only literal equals the default DateTime value, which marks an account that has
        ' never logged in.
        If oUser.LastLogin = #00:00:00# Then
            strLastLogin = "noch kein Login"
        Else
            strLastLogin = oUser.LastLogin.ToString
        End If

        btnLockStatus.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

        If oUser.Locked Then
            strStatus = "gesperrt"
            btnLockStatus.Image = oRessource.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock)
            btnLockStatus.ToolTipBody = "Account freigeben"
        Else
            strStatus = "normal"
            btnLockStatus.Image = oRessource.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock_Open)
            btnLockStatus.ToolTipBody = "Account sperren"
        End If

        ' For Windows groups the last-login part is left out of the heading.
        If oUser.WindowsGroup Then
            HG_Details.ValuesSecondary.Heading = oUser.Username & " (Account Status: " & strStatus & ")"
        Else
            HG_Details.ValuesSecondary.Heading = oUser.Username & " (Letztes Login: " & strLastLogin & ", Account Status: " & strStatus & ")"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the rights checklist from mUserRights with every box unchecked. Hashtable
    ''' enumeration order is unspecified, so the items are not sorted. mUserRights must not be
    ''' Nothing, because For Each over Nothing throws.
    ''' </summary>
    Private Sub FillUserRights()
        HG_Details.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        lstUserRights.Items.Clear()

        Dim Item As ListViewItem

        For Each entry As DictionaryEntry In mUserRights
            Item = New ListViewItem

            With Item
                .Tag = entry.Key
                .Text = entry.Value.ToString()
                .Checked = False
            End With

            lstUserRights.Items.Add(Item)
        Next

        HG_Details.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Validates the detail fields and writes them: a new row via CreateNewUser when mIDUser is 0,
    ''' otherwise an update of the loaded row, followed by every right with a numeric tag. All input
    ''' is trimmed. An empty login name returns silently, and OnlyIfExists skips the save while the
    ''' new-user entry is active.
    ''' </summary>
    Private Sub SaveData(Optional ByVal OnlyIfExists As Boolean = False)
        Dim strName As String = txtAnmeldename.Text.Trim()
        Dim strPass1 As String = txtPass1.Text.Trim()
        Dim strPass2 As String = txtPass2.Text.Trim()
        Dim strRemark As String = txtRemark.Text.Trim()


        If strName = "" Then Exit Sub
        If (OnlyIfExists = True) And (mIDUser = 0) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' Database logins need a non-empty password typed twice identically. On a mismatch only
        ' the confirmation box is cleared, so just that entry has to be retyped.
        If optDataBaseAuth.Checked Then
            If strPass1 = "" Then
                MsgBox("Bitte geben Sie ein Kennwort für den Datenbankbenutzer ein.", MsgBoxStyle.Exclamation, mAppTitle)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If strPass1 <> strPass2 Then
                MsgBox("Bitte geben Sie zweimal das gleich Kennwort an.", MsgBoxStyle.Exclamation, mAppTitle)
                txtPass2.Clear()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Else
            Dim oWinUsr As New clsWindowsUserManagement

            ' A new Windows login is checked with CheckUserName, and if the name cannot be
            ' verified the user may still confirm and add it. Existing Windows logins are not
            ' rechecked.
            If mIDUser = 0 Then
                Dim strUserOrGroup As String = ""
                If oWinUsr.CheckUserName(strName, strUserOrGroup) = False Then
                    If MessageBox.Show("Der angegebene Benutzername konnte nicht überprüft werden." & vbCrLf & vbCrLf & "Wollen Sie diesen Benutzer trotzdem hinzufügen?", mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dim bWindowsAuth As Boolean
        Dim oDBUser As clsDatabaseUser
        Dim oItem As ListViewItem

        bWindowsAuth = optWindowsAuth.Checked

        oDBUser = New clsDatabaseUser(mConnection, mUserTableName)

        'Neuen Benutzer/Gruppen anlegen, bestehede Daten updaten:
        If mIDUser = 0 Then
            ' On failure nothing further is written, so no rights are stored for a row that was
            ' not created.
            If oDBUser.CreateNewUser(strName, strPass1, bWindowsAuth, mWinGroup, strRemark) = False Then
                MessageBox.Show("Der angegebene Benutzer kann ich der aktuellen Datenbank nicht erzeugt werden." & vbCrLf & "Ggf. ist der Benutzer bereits vorhanden.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

        Else
            With oDBUser
                ' An existing row is reloaded by mIDUser, takes the password, name, remark and
                ' authentication mode from the fields, and is then written with Store. mWinGroup
                ' is not applied on this path.
                .LoadUser(mIDUser)
                .SetNewPassword("", strPass1, True)
                ' The rename call is made only when the trimmed name actually differs from the
                ' stored one.
                If .Username <> txtAnmeldename.Text.Trim() Then
                    .SetNewUserName(txtAnmeldename.Text.Trim())
                End If
                .Remark = strRemark
                .WindowsAuthentification = bWindowsAuth
                .Store()
            End With
        End If

        'Set UserRights
        Dim intCount As Integer
        For intCount = 0 To lstUserRights.Items.Count - 1
            oItem = lstUserRights.Items.Item(intCount)
            If Not oItem Is Nothing Then

                ' Only items whose Tag IsNumber accepts are stored. Checked maps to ReadWrite and
                ' unchecked to NoAccess, so every right is written explicitly, not just the
                ' granted ones.
                If IsNumber(oItem.Tag) Then
                    oDBUser.SetUserRight(CInt(oItem.Tag), If(oItem.Checked = True, clsDatabaseUser.Editing_Status.ReadWrite, clsDatabaseUser.Editing_Status.NoAccess), 0)
                End If
            End If
        Next

        ' For a new account the list is reloaded with the new ID selected, which fires
        ' SelectedIndexChanged. Since mIDUser is still 0 and the new ID differs, LoadUserData then
        ' reads the stored account back.
        If mIDUser = 0 Then
            FillUsers(oDBUser.IDUser)
        End If

        ' Refreshes the list entry's text and icon, so a rename or an authentication change shows
        ' without reloading the list.
        UpdateListItem(oDBUser)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finds the list entry whose Tag matches oUser.IDUser and applies the same icon rule as
    ''' FillUsers. Both sides are compared as strings because the Tag holds the raw column value
    ''' while IDUser is typed. Any exception is swallowed.
    ''' </summary>
    Private Sub UpdateListItem(ByVal oUser As clsDatabaseUser)
        Try
            Dim intItemCount As Integer, oItem As ListViewItem

            For intItemCount = 0 To lst_User.Items.Count - 1
                oItem = lst_User.Items.Item(intItemCount)

                If Not oItem Is Nothing Then
                    With oItem
                        If .Tag.ToString = oUser.IDUser.ToString Then
                            .Text = oUser.Username.ToString()
                            If oUser.WindowsAuthentification = True Then
                                If oUser.WindowsGroup Then
                                    .ImageKey = "Users"
                                Else
                                    .ImageKey = "User_Monitor"
                                End If
                            Else
                                .ImageKey = "ID_Card"
                            End If
                            Exit For
                        End If
                    End With
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '--------------------------- CLICK -------------------------------------------
    '-------------------------------------------------------------------------------
    Private Sub btnSearchUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchUser.Click
        ' Opens the user picker modally and takes the first name from the first non-empty
        ' category, checked in the order users, groups, domain users, domain groups. The group
        ' categories set mWinGroup to True. Exit Sub inside Using still disposes the dialog.
        Using oForm As New Forms.frmUserManagement(mAppHelpPath, mHelpTopicIdSearchUser)
        Dim oColl As Collection

        With oForm
            .MultiSelect = False
            .ShowDialog(Me)

            If .DialogResult = Windows.Forms.DialogResult.OK Then
                oColl = .Item(Forms.frmUserManagement.eUserType.Users)
                If oColl.Count > 0 Then
                    ' Collection is 1-based, so Item(1) is the first selected name.
                    txtAnmeldename.Text = oColl.Item(1).ToString
                    mWinGroup = False
                    Exit Sub
                End If

                oColl = .Item(Forms.frmUserManagement.eUserType.Groups)
                If oColl.Count > 0 Then
                    txtAnmeldename.Text = oColl.Item(1).ToString()
                    mWinGroup = True
                    Exit Sub
                End If

                oColl = .Item(Forms.frmUserManagement.eUserType.DomainUsers)
                If oColl.Count > 0 Then
                    txtAnmeldename.Text = oColl.Item(1).ToString()
                    mWinGroup = False
                    Exit Sub
                End If

                oColl = .Item(Forms.frmUserManagement.eUserType.DomainGroups)
                If oColl.Count > 0 Then
                    txtAnmeldename.Text = oColl.Item(1).ToString()
                    mWinGroup = True
                    Exit Sub
                End If
            End If
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Verifies the typed name through CheckUserName. On success the returned kind "Group" sets
    ''' mWinGroup and any other kind clears it. A blank name does nothing, and a failed check leaves
    ''' mWinGroup unchanged.
    ''' </summary>
    Private Sub btnCheckUserName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckUserName.Click
        Dim manageUser As New clsWindowsUserManagement
        Dim strUserOrGroup As String = ""

        If txtAnmeldename.Text.Trim() <> "" Then
            Me.Cursor = Cursors.WaitCursor
            If manageUser.CheckUserName(txtAnmeldename.Text.Trim(), strUserOrGroup) Then
                Me.Cursor = Cursors.Default
                MessageBox.Show("Der angegebene Anmeldename wurde erfolgreich geprüft.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                If strUserOrGroup = "Group" Then
                    mWinGroup = True
                Else
                    mWinGroup = False
                End If
            Else
                Me.Cursor = Cursors.Default
                MessageBox.Show("Der angegebene Anmeldename konnte nicht gefunden werden.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles both option buttons, so one switch runs it twice. The result depends only on
    ''' optWindowsAuth.Checked and is the same each time. Windows mode turns off password entry and
    ''' offers the name search and check; database mode does the reverse.
    ''' </summary>
    Private Sub optWindowsAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optWindowsAuth.CheckedChanged, optDataBaseAuth.CheckedChanged
        If optWindowsAuth.Checked Then
            txtPass1.Enabled = False
            txtPass2.Enabled = False
            lblPassword2.Enabled = False
            lblPassword.Enabled = False
            btnCheckUserName.Enabled = True
            btnSearchUser.Enabled = True
        Else
            txtPass1.Enabled = True
            txtPass2.Enabled = True
            lblPassword2.Enabled = True
            lblPassword.Enabled = True
            btnCheckUserName.Enabled = False
            btnSearchUser.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Selection changes also fire while an item is being deselected, when SelectedItems is empty.
    ''' That case returns without touching the details.
    ''' </summary>
    Private Sub lst_User_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_User.SelectedIndexChanged
        Dim IDUser As Integer

        Me.Cursor = Cursors.WaitCursor
        If lst_User.SelectedItems.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim oItem As ListViewItem

        oItem = lst_User.SelectedItems.Item(0)
        If Not oItem Is Nothing Then
            ' The new-user entry has Tag 0, which reaches LoadUserData and opens create mode.
            If IsNumber(oItem.Tag.ToString) Then
                IDUser = CType(oItem.Tag, Integer)
                LoadUserData(IDUser)
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnSaveData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveData.Click
        SaveData(False)
    End Sub

    ''' <summary>
    ''' Deletes the active row after confirmation, then reloads the list with its first entry
    ''' selected.
    ''' </summary>
    Private Sub btnDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteUser.Click
        Dim oAccess As New clsAccess()
        Dim strSQL As String = ""
        Dim strUsername As String

        If mIDUser > 0 Then
            ' The lookup returns a name only for database logins that are neither Windows users
            ' nor groups, so the Admin guard applies only to such rows. Upper-casing both sides
            ' makes the comparison ignore case, so "admin" is covered too.
            strSQL = "SELECT Username FROM " & mUserTableName & " WHERE ID_User=" & mIDUser & " AND WinAuth=0 AND WinGroup=0"
            strUsername = NZ(oAccess.ExecuteScalar(mConnection, strSQL, 0, Nothing, True), "").ToString()
            If strUsername.Trim().ToUpper() = "Admin".ToUpper() Then
                MsgBox("Dieser Datenbankbenutzer kann nicht gelöscht werden.", MsgBoxStyle.Exclamation, mAppTitle)
                Exit Sub
            End If

            If MessageBox.Show("Möchten Sie diesen Benutzer wirklich löschen?", mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                strSQL = "DELETE FROM " & mUserTableName & " WHERE ID_User=" & mIDUser
                oAccess.Execute(mConnection, strSQL, 0, Nothing, True)
                ' After the reload the first entry becomes active, which is the new-user entry
                ' when no rows remain.
                FillUsers()
                lst_User.Items.Item(0).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the Locked flag of the active account, and unlocking also resets LoginErrors to 0.
    ''' The heading and lock button are then redrawn from the same object. In create mode nothing
    ''' happens.
    ''' </summary>
    Private Sub btnLockStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLockStatus.Click
        If mIDUser = 0 Then Exit Sub

        Dim oUser As New clsDatabaseUser(mConnection, mUserTableName)

        If oUser.LoadUser(mIDUser) Then
            If oUser.Locked Then
                oUser.Locked = False
                oUser.LoginErrors = 0
            Else
                oUser.Locked = True
            End If
            DisplayUserDescription(oUser)
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '------------------------------- EVENTS --------------------------------------
    '-------------------------------------------------------------------------------
    Private Sub frmEditUser_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The account list is first loaded when the form appears rather than in the constructor,
        ' so properties set after construction are already in effect.
        FillUsers()
    End Sub

    ''' <summary>
    ''' Checks every right in the list; nothing reaches the database until SaveData runs. Exceptions
    ''' are swallowed.
    ''' </summary>
    Private Sub btn_AllOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AllOn.Click
        Try
            For intCount As Integer = 0 To lstUserRights.Items.Count - 1
                Dim oItem As ListViewItem = lstUserRights.Items.Item(intCount)
                If Not oItem Is Nothing Then
                    oItem.Checked = True
                End If
            Next

            lstUserRights.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears every right, so on the next save each one is written as NoAccess. Exceptions are
    ''' swallowed.
    ''' </summary>
    Private Sub btn_AllOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AllOff.Click
        Try
            For intCount As Integer = 0 To lstUserRights.Items.Count - 1
                Dim oItem As ListViewItem = lstUserRights.Items.Item(intCount)
                If Not oItem Is Nothing Then
                    oItem.Checked = False
                End If
            Next

            lstUserRights.Refresh()
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
