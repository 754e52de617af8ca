' Manages the records of one user table: it lists the users, shows the selected user's details and
' rights, and creates, updates, locks or deletes users. When the form is shown, FillUsers loads
' the list. Each selection runs LoadUserData, which rebuilds the rights list from the UserRights
' hashtable through FillUserRights and reads the user through clsDatabaseUser. The save button
' runs SaveData, which writes the user and then one value per right. All of these share mIDUser
' (the user in the detail pane, 0 for the new-user entry) and mWinGroup, so a list entry must be
' loaded before saving.
Imports NORNERIO.Standard.Components
Public Class frmEditUser


#Region "Globale Variablen"

    ''' <summary>
    ''' Holds the ID of the user currently in the detail pane, where 0 stands for the new-user
    ''' entry. LoadUserData compares against it to avoid reloading the same user, and SaveData uses
    ''' it to choose between creating and updating.
    ''' </summary>
    Private mIDUser As Integer = 0
    ''' <summary>
    ''' Set by btnSearchUser_Click, btnCheckUserName_Click or a loaded user. It is passed to
    ''' CreateNewUser as the group flag of a new Windows account.
    ''' </summary>
    Private mWinGroup As Boolean = False
    ''' <summary>
    ''' Keys become the Tag of each rights item and are later converted with CInt, so they must be
    ''' numeric. Values become the display text. The table must not be Nothing when FillUserRights
    ''' runs, because it is enumerated without a check.
    ''' </summary>
    Private mUserRights As Hashtable '(As clsUserRightDescription)
    ''' <summary>
    ''' Passed unchanged to every clsAccess and clsDatabaseUser call. This form never opens or
    ''' closes it itself.
    ''' </summary>
    Private mConnection As Object = Nothing
    ''' <summary>
    ''' Concatenated directly into the SELECT and DELETE statements built in this form.
    ''' </summary>
    Private mUserTableName As String = ""
    Private mAppTitle As String = ""
    ''' <summary>
    ''' Stays empty unless the help file exists, and is handed to the search dialog in
    ''' btnSearchUser_Click.
    ''' </summary>
    Private mHelpTopicIdSearchUser As String = ""
    Private mAppHelpPath As String = ""

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Only stores settings and prepares controls. The user list is not loaded until the Shown
    ''' event, and the rights list not until the first selection reaches LoadUserData.
    ''' </summary>
    Public Sub New(ByVal Connection As Object, _
                   ByVal UserTableName As String, _
                   ByVal AppTitle As String, _
                   ByVal UserRights As Hashtable, _
                   Optional ByVal AppHelpPath As String = "", _
                   Optional ByVal HelpTopicId As String = "", _
                   Optional ByVal HelpTopicIdSearchUser As String = "")

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        mConnection = Connection
        mUserTableName = UserTableName
        mAppTitle = AppTitle
        mUserRights = UserRights

        ' File.Exists returns False for the empty default path, so the help provider and both help
        ' fields are left unset unless a real file is given.
        If IO.File.Exists(AppHelpPath) Then
            mHelpTopicIdSearchUser = HelpTopicIdSearchUser
            mAppHelpPath = AppHelpPath
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' The password inputs start disabled. Afterwards optWindowsAuth_CheckedChanged toggles
        ' them each time an authentication option changes.
        txtPass1.Enabled = False
        txtPass2.Enabled = False
        lblPassword2.Enabled = False
        lblPassword.Enabled = False

        ' The ImageKey values set later in FillUsers and UpdateListItem are looked up in this
        ' image list.
        Dim res As New Ressourcen16.clsRessources
        lst_User.SmallImageList = res.GetImageList(Ressourcen16.eImageListType.imlIcons)
        ' Only one item may be selected, because lst_User_SelectedIndexChanged reads just
        ' SelectedItems(0).
        lst_User.MultiSelect = False

    End Sub

#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Setting this rebuilds the rights list immediately with every box unchecked. The shown user's
    ''' rights are reapplied only when LoadUserData later loads a different ID.
    ''' </summary>
    Public Property UserRights() As Hashtable
        Get
            Return mUserRights
        End Get
        Set(ByVal Value As Hashtable)
            mUserRights = Value
            FillUserRights()
        End Set
    End Property

    ''' <summary>
    ''' Replacing the connection does not reload the user list. The new value is used from the next
    ''' database call on.
    ''' </summary>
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
        Set(ByVal NewValue As String)
            mUserTableName = NewValue
        End Set
    End Property

    Public Property AppTitle() As String
        Get
            Return mAppTitle
        End Get
        Set(ByVal NewValue As String)
            mAppTitle = NewValue
        End Set
    End Property


#End Region

#Region "Private Methoden"

    '---------------------------------------------------------------------------------------------------
    '   FillUsers()
    '---------------------------------------------------------------------------------------------------
    Private Sub FillUsers(Optional ByVal SelectUserID As Integer = -1)
        ' Loads every row sorted by Username and adds one item per row, tagged with ID_User. The
        ' new-user entry is appended last. Example: with SelectUserID -1 no row matches, so item 0
        ' (the alphabetically first user) is selected. With an empty table, item 0 is the new-user
        ' entry.
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor appear before the query blocks the UI thread.
        Application.DoEvents()

        Dim sql As String
        Dim oData As DataSet
        Dim lvItem As ListViewItem
        Dim i As Integer


        Dim sAccess As New clsAccess
        Dim oRes As New Ressourcen16.clsRessources

        sql = "SELECT * FROM " & mUserTableName & " ORDER BY Username"
        oData = sAccess.GetDataSet(mConnection, sql, 0, False, Nothing)

        lst_User.Items.Clear()

        For i = 0 To oData.Tables(0).Rows.Count - 1
            lvItem = New ListViewItem
            With lvItem
                .Tag = oData.Tables(0).Rows(i)("ID_User")
                .Text = oData.Tables(0).Rows(i)("Username").ToString
                ' Windows accounts get a group or single-user icon depending on WinGroup, and
                ' database accounts get the card icon. Both columns must hold values CBool
                ' accepts, because a DBNull makes the conversion throw.
                If CBool(oData.Tables(0).Rows(i)("WinAuth")) = True Then
                    If CBool(oData.Tables(0).Rows(i)("WinGroup")) = True Then
                        .ImageKey = "WinUsers.png"
                    Else
                        .ImageKey = "WinUser.png"
                    End If
                Else
                    .ImageKey = "id_card.png"
                End If
                ' Selecting an item raises SelectedIndexChanged, so the matching user's details
                ' are loaded as part of filling the list.
                If SelectUserID = CInt(oData.Tables(0).Rows(i)("ID_User")) Then
                    .Selected = True
                End If
            End With
            lst_User.Items.Add(lvItem)
        Next

        ' Tag 0 is what LoadUserData and SaveData recognise as "new user". Because this entry is
        ' always added, the list is never empty.
        lvItem = New ListViewItem
        With lvItem
            .Tag = 0
            .Text = "Neuer Benutzer"
            .ImageKey = "id_card_add.png"
        End With
        lst_User.Items.Add(lvItem)


        ' Items(0) always exists here because of the new-user entry, so this fallback cannot go
        ' out of range.
        If lst_User.SelectedItems.Count = 0 Then
            lst_User.Items(0).Selected = True
        End If

        Me.Cursor = Cursors.Default
    End Sub

    '---------------------------------------------------------------------------------------------------
    '   LoadUserData()
    '---------------------------------------------------------------------------------------------------
    Private Sub LoadUserData(ByVal IDUser As Integer)

        Me.Cursor = Cursors.WaitCursor
        HG_Details.Cursor = Cursors.WaitCursor
        lst_User.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' The rights are rebuilt unchecked for the new entry or for a different user. Reselecting
        ' the same user keeps any unsaved checkbox edits.
        If IDUser = 0 OrElse Not IDUser = mIDUser Then
            lstUserRights.Clear()
            FillUserRights()
        End If
        Application.DoEvents()

        Dim lvItem As ListViewItem
        Dim res As New Ressourcen16.clsRessources
        Dim i As Integer

        ' The new-user branch clears the inputs, defaults to Windows authentication, enables the
        ' name lookup buttons and disables delete and lock, since there is no record yet.
        If IDUser = 0 Then
            'Neue Benutzer anlegen
            mIDUser = 0
            HG_Details.ValuesPrimary.Heading = "Neuen Benutzer anlegen"
            HG_Details.ValuesPrimary.Image = res.GetImage(Ressourcen16.eGMP16Icons.id_card_add_big)
            HG_Details.ValuesSecondary.Heading = "Legen Sie hier einen neuen Benutzer für den GMP Assistenten an."

            txtAnmeldename.Text = ""
            txtPass1.Text = ""
            txtPass2.Text = ""
            txtRemark.Text = ""
            ' Setting Checked raises optWindowsAuth_CheckedChanged, which switches the password
            ' and lookup controls to match Windows authentication.
            optWindowsAuth.Checked = True
            txtAnmeldename.ReadOnly = False
            btnSearchUser.Enabled = True
            btnCheckUserName.Enabled = True
            optDataBaseAuth.Enabled = True
            optWindowsAuth.Enabled = True
            lblPassword.Enabled = True
            lblPassword2.Enabled = True

            btnDeleteUser.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            btnLockStatus.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            btnLockStatus.Image = res.GetImage(Ressourcen16.eIcons.Error)
            btnLockStatus.ToolTipBody = "Account sperren"
            ' The group flag is reset so that one left over from a previously loaded user or
            ' search is not written into the new record.
            mWinGroup = False

            Me.Cursor = Cursors.WaitCursor
            HG_Details.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Application.DoEvents()

            lstUserRights.Enabled = True
            btn_AllOff.Enabled = True
            btn_AllOn.Enabled = True
            For i = 0 To lstUserRights.Items.Count - 1
                lvItem = lstUserRights.Items(i)
                If Not lvItem Is Nothing Then
                    lvItem.Checked = False
                End If
            Next

        Else
            'Vorhande Daten anzeigen
            HG_Details.ValuesPrimary.Heading = "Nutzerdaten verwalten"
            HG_Details.ValuesPrimary.Image = res.GetImage(Ressourcen16.eGMP16Icons.id_card_preferences_big)


            ' Loading runs only when the ID changed. mIDUser is assigned before LoadUser, so the
            ' ID counts as current even if LoadUser returns False, in which case the text fields
            ' keep their previous contents.
            If Not IDUser = mIDUser Then

                mIDUser = IDUser
                Dim user As New clsDatabaseUser(mConnection, mUserTableName)

                If user.LoadUser(IDUser) Then

                    txtAnmeldename.Text = user.Username
                    ' The stored password goes into both fields, so SaveData's equality check
                    ' passes without the password being typed again.
                    txtPass1.Text = user.Password
                    txtPass2.Text = user.Password
                    txtRemark.Text = user.Remark

                    mWinGroup = user.WindowsGroup

                    If user.WindowsAuthentification Then
                        optWindowsAuth.Checked = True
                    Else
                        optDataBaseAuth.Checked = True
                    End If

                    ' For admins the rights list and the bulk buttons are disabled. The checkmarks
                    ' are still loaded below and are still written by SaveData.
                    If user.IsAdmin Then
                        lstUserRights.Enabled = False
                        btn_AllOff.Enabled = False
                        btn_AllOn.Enabled = False
                    Else
                        lstUserRights.Enabled = True
                        btn_AllOff.Enabled = True
                        btn_AllOn.Enabled = True
                    End If

                End If
                ' Only the exact, case-sensitive name "Admin" makes the name field read-only. The
                ' delete handler compares case-insensitively.
                If txtAnmeldename.Text = "Admin" Then
                    txtAnmeldename.ReadOnly = True
                Else
                    txtAnmeldename.ReadOnly = False
                End If
                ' These lines run after the auth option was checked above. They override the
                ' lookup buttons that the CheckedChanged handler may have just enabled, so
                ' existing users can never be looked up again.
                btnSearchUser.Enabled = False
                btnCheckUserName.Enabled = False
                lblPassword2.Enabled = False
                lblPassword.Enabled = False

                btnDeleteUser.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                DisplayUserDescription(user)


                HG_Details.Cursor = Cursors.WaitCursor
                Application.DoEvents()


                ' A right is checked only when GetUserRight returns 1 for the item's key. Any
                ' other value, including a right the user has never had, unchecks it.
                For i = 0 To lstUserRights.Items.Count - 1
                    lvItem = lstUserRights.Items(i)
                    If Not lvItem Is Nothing Then
                        If user.GetUserRight(CInt(lvItem.Tag), 0) = 1 Then
                            lvItem.Checked = True
                        Else
                            lvItem.Checked = False
                        End If
                    End If
                Next i


            End If

        End If

        Me.Cursor = Cursors.Default
        HG_Details.Cursor = Cursors.Default
        lst_User.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub


    '---------------------------------------------------------------------------------------------------
    '   DisplayUserDescription()
    '---------------------------------------------------------------------------------------------------
    Private Sub DisplayUserDescription(ByRef oUser As clsDatabaseUser)

        ' Builds the secondary heading from the lock state and last login. The lock button always
        ' offers the opposite of the current state. Example: an unlocked user with LastLogin =
        ' Date.MinValue who is not a group gets "name (Letztes Login: noch kein Login, Account
        ' Status: normal)".
        Dim res As New Ressourcen16.clsRessources
        'Account autstandsbeschreibung anzeigen
        Dim re_status As String
        Dim ll As String
        ' Date.MinValue is read as "never logged in".
        If oUser.LastLogin = Date.MinValue Then
            ll = "noch kein Login"
        Else
            ll = oUser.LastLogin.ToString
        End If

        btnLockStatus.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        If oUser.Locked = True Then
            re_status = "gesperrt"
            btnLockStatus.Image = res.GetImage(Ressourcen16.eIcons.Key)
            btnLockStatus.ToolTipBody = "Account freigeben"

        Else
            re_status = "normal"
            btnLockStatus.Image = res.GetImage(Ressourcen16.eIcons.Error)
            btnLockStatus.ToolTipBody = "Account sperren"
        End If

        ' Windows group accounts leave out the last-login part of the heading.
        If oUser.WindowsGroup Then
            HG_Details.ValuesSecondary.Heading = oUser.Username & " (Account Status: " & re_status & ")"
        Else
            HG_Details.ValuesSecondary.Heading = oUser.Username & _
                                                 " (Letztes Login: " & ll & _
                                                 ", Account Status: " & re_status & ")"
        End If
    End Sub

    '---------------------------------------------------------------------------------------------------
    '   FillUserRights()
    '--------------------------------------------------------------------------------------------------
    Private Sub FillUserRights()
        ' Creates one unchecked item per hashtable entry. Hashtable enumeration follows no sorted
        ' or insertion order, so the list order can differ from the order in which rights were
        ' added.
        HG_Details.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        lstUserRights.Items.Clear()

        Dim lvItem As ListViewItem
        Dim objEnum As IDictionaryEnumerator = mUserRights.GetEnumerator
        Dim oData As DictionaryEntry

        While objEnum.MoveNext
            oData = objEnum.Current
            lvItem = New ListViewItem
            With lvItem
                .Tag = oData.Key
                .Text = oData.Value.ToString
                .Checked = False
            End With

            lstUserRights.Items.Add(lvItem)
        End While

        HG_Details.Cursor = Cursors.Default
    End Sub

    '---------------------------------------------------------------------------------------------------
    '   SaveData()
    '--------------------------------------------------------------------------------------------------
    Private Sub SaveData(Optional ByVal OnlyIfExists As Boolean = False)
        Dim isWinGrp As Boolean
        Dim lvItem As ListViewItem
        Dim i As Integer
        Dim user As clsDatabaseUser

        ' All inputs are trimmed, so a password made only of spaces counts as empty in the check
        ' below.
        Dim strAnmeldename As String = txtAnmeldename.Text.Trim
        Dim strPass1 As String = txtPass1.Text.Trim
        Dim strPass2 As String = txtPass2.Text.Trim
        Dim strRemark As String = txtRemark.Text.Trim

        ' An empty login name ends the save silently, without any message.
        If strAnmeldename = "" Then
            Exit Sub
        End If

        ' OnlyIfExists skips saving while the new-user entry is shown. The save button passes
        ' False.
        If OnlyIfExists And mIDUser = 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' Database accounts need a non-empty password that matches its confirmation. On a mismatch
        ' only the confirmation field is cleared.
        If optDataBaseAuth.Checked = True Then
            If strPass1 = "" Then
                MsgBox("Bitte geben Sie ein Kennwort für den Datenbankbenutzer ein.", MsgBoxStyle.Exclamation, mAppTitle)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not strPass1 = strPass2 Then
                MsgBox("Bitte geben Sie zweimal das gleich Kennwort an.", MsgBoxStyle.Exclamation, mAppTitle)
                txtPass2.Clear()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

        Else
            ' Only new Windows accounts are checked against Windows. If the check fails, the user
            ' may still go ahead. The group flag stored for a new account is mWinGroup, not this
            ' call's output.
            With New clsWindowsUserManagement
                If mIDUser = 0 Then
                    'Prüfen, ob der Benutzer angelegt oder existent ist
                    Dim winGrp As String = ""
                    If .CheckUserName(strAnmeldename, winGrp) = False Then
                        If MessageBox.Show("Der angegebene Benutzername konnte nicht überprüft werden." & vbNewLine & vbNewLine & _
                                               "Wollen Sie diesen Benutzer trotzdem hinzufügen?", _
                                           mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                End If
            End With
        End If

        ' isWinGrp holds whether Windows authentication is selected, and it is passed wherever the
        ' authentication choice is written.
        isWinGrp = optWindowsAuth.Checked
        user = New clsDatabaseUser(mConnection, mUserTableName)

        ' A create failure shows a message and stops before any rights are written.
        If mIDUser = 0 Then
            'Create NEW user
            If user.CreateNewUser(strAnmeldename, _
                                  strPass1, _
                                  isWinGrp, _
                                  mWinGroup, _
                                  strRemark) = False Then
                MessageBox.Show("Der angegebene Benutzer kann ich der aktuellen Datenbank nicht erzeugt werden." & vbNewLine & _
                                "Ggf. ist der Benutzer bereits vorhanden.", _
                                mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

        Else
            'Update existing User
            With user
                .LoadUser(mIDUser)
                ' The first password field is written on every update, whichever authentication
                ' option is selected.
                .SetNewPassword("", strPass1, True)

                ' The name is compared against the value loaded from the database, so
                ' SetNewUserName runs only on an actual rename.
                If Not .Username = txtAnmeldename.Text.Trim Then
                    .SetNewUserName(txtAnmeldename.Text.Trim)
                End If


                .Remark = strRemark
                .WindowsAuthentification = isWinGrp
                ' Store persists the remark and the authentication choice set just above.
                .Store()
            End With
        End If


        'Rights
        For i = 0 To lstUserRights.Items.Count - 1
            ' Every rights item with a numeric tag is written as 1 when checked and 0 otherwise,
            ' so rights the user unchecked are cleared rather than skipped.
            lvItem = lstUserRights.Items(i)
            If Not lvItem Is Nothing Then
                If IsNumeric(lvItem.Tag) Then
                    user.SetUserRight(CInt(lvItem.Tag), If(lvItem.Checked, 1, 0), 0)
                End If
            End If
        Next i

        If mIDUser = 0 Then
            ' Reloading with the new ID selects it, which runs LoadUserData and sets mIDUser. A
            ' second save then updates this record instead of creating another one.
            FillUsers(user.IDUser)
        End If

        UpdateListItem(user)
        Me.Cursor = Cursors.Default
    End Sub

    '---------------------------------------------------------------------------------------------------
    '   UpdateListItem()
    '--------------------------------------------------------------------------------------------------
    Private Sub UpdateListItem(ByVal oUser As clsDatabaseUser)
        ' Finds the list item by comparing Tag and IDUser as strings, which works whether the Tag
        ' holds an Integer or a database value. It then refreshes the text and icon with the same
        ' rules as FillUsers. Any exception leaves the list as it is.
        Dim lvItem As ListViewItem
        Dim i As Integer

        Try
            For i = 0 To lst_User.Items.Count - 1
                lvItem = lst_User.Items(i)
                If Not lvItem Is Nothing Then
                    With lvItem
                        If .Tag.ToString = oUser.IDUser.ToString Then
                            .Text = oUser.Username.ToString

                            If oUser.WindowsAuthentification Then
                                If oUser.WindowsGroup Then
                                    .ImageKey = "WinUsers.png"
                                Else
                                    .ImageKey = "WinUser.png"
                                End If
                            Else
                                .ImageKey = "id_card.png"
                            End If
                            Exit For
                        End If
                    End With
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Form Routinen"

    Private Sub btnSearchUser_Click(sender As System.Object, e As System.EventArgs) Handles btnSearchUser.Click
        ' The Using block disposes the dialog even when one of the Exit Sub lines below leaves
        ' early.
        Using usf As New frmUserManagement(mAppHelpPath, mHelpTopicIdSearchUser)
        With usf
            .MultiSelect = False
            .ShowDialog(Me)
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                Dim users As Collection

                ' Categories are tried in the order Users, Groups, DomainUsers, DomainGroups, and
                ' the first non-empty one wins. Collection is 1-based, so users(1) is its first
                ' entry. Only the group categories set mWinGroup to True.
                users = .SelectedUsers(frmUserManagement.eUserType.Users)
                If users.Count > 0 Then
                    txtAnmeldename.Text = users(1).ToString
                    mWinGroup = False
                    Exit Sub
                End If

                users = .SelectedUsers(frmUserManagement.eUserType.Groups)
                If users.Count > 0 Then
                    txtAnmeldename.Text = users(1).ToString
                    mWinGroup = True
                    Exit Sub
                End If

                users = .SelectedUsers(frmUserManagement.eUserType.DomainUsers)
                If users.Count > 0 Then
                    txtAnmeldename.Text = users(1).ToString
                    mWinGroup = False
                    Exit Sub
                End If

                users = .SelectedUsers(frmUserManagement.eUserType.DomainGroups)
                If users.Count > 0 Then
                    txtAnmeldename.Text = users(1).ToString
                    mWinGroup = True
                    Exit Sub
                End If
            End If
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Does nothing for an empty name. After a successful check, mWinGroup becomes True only when
    ''' winGrp equals exactly "Group". A failed check leaves mWinGroup unchanged.
    ''' </summary>
    Private Sub btnCheckUserName_Click(sender As System.Object, e As System.EventArgs) Handles btnCheckUserName.Click
        Dim winGrp As String = ""
        With New clsWindowsUserManagement
            If Not txtAnmeldename.Text.Trim = "" Then
                Me.Cursor = Cursors.WaitCursor

                If .CheckUserName(txtAnmeldename.Text.Trim, winGrp) Then
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Der angegebene Anmeldename wurde erfolgreich geprüft.", _
                                    mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Select Case winGrp
                        Case "Group"
                            mWinGroup = True
                        Case Else
                            mWinGroup = False
                    End Select
                Else
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Der angegebene Anmeldename konnte nicht gefunden werden.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Handles both radio buttons and decides only from optWindowsAuth, so it does not matter which
    ''' button raised the event. Windows authentication disables the passwords and enables lookup,
    ''' and database authentication does the reverse.
    ''' </summary>
    Private Sub optWindowsAuth_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optDataBaseAuth.CheckedChanged, optWindowsAuth.CheckedChanged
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
    ''' SelectedIndexChanged also fires while the selection is being cleared, and then SelectedItems
    ''' is empty. Both the new-user entry (Tag 0) and real users pass the numeric check and reach
    ''' LoadUserData.
    ''' </summary>
    Private Sub lst_User_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_User.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Dim lvItem As ListViewItem
        Dim IdUser As Integer

        If lst_User.SelectedItems.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        lvItem = lst_User.SelectedItems(0)
        If Not lvItem Is Nothing Then
            If IsNumeric(lvItem.Tag) Then
                IdUser = CInt(lvItem.Tag)
                LoadUserData(IdUser)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnSaveData_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveData.Click
        SaveData(False)
    End Sub

    ''' <summary>
    ''' Nothing happens for the new-user entry. The name is read only for database accounts
    ''' (WinAuth=0, WinGroup=0). For a Windows account no row comes back, NZ turns that into "", and
    ''' the Admin guard does not apply.
    ''' </summary>
    Private Sub btnDeleteUser_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteUser.Click

        Dim sAccess As New clsAccess
        Dim sql As String
        Dim name As String
        Dim ret As DialogResult

        If mIDUser <= 0 Then
            Exit Sub
        End If

        sql = "SELECT Username FROM " & mUserTableName & " WHERE ID_User=" & CStr(mIDUser) & " AND WinAuth=0 AND WinGroup=0"
        name = clsGlobalFunctions.NZ(sAccess.ExecuteScalar(mConnection, sql, 0, Nothing), "").ToString
        ' The comparison ignores case, so "ADMIN" or "admin" as a database account is protected
        ' too.
        If name.Trim.ToUpper = ("Admin").ToUpper Then
            MsgBox("Dieser Datenbankbenutzer kann nicht gelöscht werden.", MsgBoxStyle.Exclamation, Me.mAppTitle)
            Exit Sub
        End If

        ret = MessageBox.Show("Möchten Sie diesen Benutzer wirklich löschen?", Me.mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ret = Windows.Forms.DialogResult.Yes Then
            'Delete User
            sql = "DELETE FROM " & mUserTableName & " WHERE ID_User=" & CStr(mIDUser)
            sAccess.Execute(mConnection, sql, 0, Nothing)

            ' Reloading selects the first item, which runs LoadUserData and replaces mIDUser,
            ' which still holds the deleted ID until then.
            FillUsers(-1)
            lst_User.Items(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Toggles the lock flag on a freshly loaded user object. Unlocking also resets LoginErrors to
    ''' 0, and the heading and lock button are then redrawn from that object.
    ''' </summary>
    Private Sub btnLockStatus_Click(sender As System.Object, e As System.EventArgs) Handles btnLockStatus.Click
        Dim oUser As clsDatabaseUser
        If mIDUser = 0 Then
            Exit Sub
        End If

        oUser = New clsDatabaseUser(mConnection, mUserTableName)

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

    ''' <summary>
    ''' The list is filled on Shown, after construction, so that the selection it makes can already
    ''' load details into the visible form.
    ''' </summary>
    Private Sub frmEditUser_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        FillUsers(-1)
    End Sub

    ''' <summary>
    ''' Only the checkboxes change. Nothing is written until SaveData runs, and any exception leaves
    ''' the boxes as far as they got.
    ''' </summary>
    Private Sub btn_AllOn_Click(sender As System.Object, e As System.EventArgs) Handles btn_AllOn.Click
        Dim lvItem As ListViewItem
        Dim i As Integer

        Try
            For i = 0 To lstUserRights.Items.Count - 1
                lvItem = lstUserRights.Items(i)
                If Not lvItem Is Nothing Then
                    lvItem.Checked = True
                End If
            Next
            lstUserRights.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btn_AllOn_Click by unchecking every right. It is likewise persisted only by a later
    ''' save.
    ''' </summary>
    Private Sub btn_AllOff_Click(sender As System.Object, e As System.EventArgs) Handles btn_AllOff.Click
        Dim lvItem As ListViewItem
        Dim i As Integer

        Try
            For i = 0 To lstUserRights.Items.Count - 1
                lvItem = lstUserRights.Items(i)
                If Not lvItem Is Nothing Then
                    lvItem.Checked = False
                End If
            Next
            lstUserRights.Refresh()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
