' Maintains user accounts stored in a database table. It lists the accounts, edits login name,
' authentication type, password, remark, lock state and per-user rights, and creates or deletes
' accounts. The host sets Connection, UserTableName, AppTitle and UserRights before showing the
' form; on Shown, FillUsers fills the list, and its selection raises SelectedIndexChanged, which
' passes the matching ID to LoadUserData. The list box and _Benutzernummern run in parallel, so
' each list index maps to a user ID, with 0 for the trailing new-user entry. mIDUser holds the
' loaded user and decides in SaveData whether a record is created or updated, while the header
' buttons of both groups dispatch to save, delete, lock and set-all-rights actions.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraBars.Docking2010

Namespace Components.Forms.DevEx
''' <summary>
''' Editor form for database users; every field below belongs to one open instance and is shared by
''' the list, detail and button handlers.
''' </summary>
Public Class frmEditUser

    ''' <summary>
    ''' Button keys compared with Kopfschaltflaechen.KennungVon in the CustomButtonClick handlers;
    ''' they must equal the keys the header buttons carry, or a click matches no Case and does
    ''' nothing.
    ''' </summary>
    Private Const cKnopfSpeichern As String = "Speichern"
    Private Const cKnopfLoeschen As String = "Loeschen"
    Private Const cKnopfSperre As String = "Sperre"
    Private Const cKnopfAlleAn As String = "AlleAn"
    Private Const cKnopfAlleAus As String = "AlleAus"

    ''' <summary>
    ''' Each member's integer value is passed as the image index of a list entry, counting from 0
    ''' (WindowsBenutzer) to 3 (NeuerBenutzer), so reordering the members changes the pictures
    ''' shown.
    ''' </summary>
    Private Enum eBenutzerbild
        WindowsBenutzer
        WindowsGruppe
        Datenbankbenutzer
        NeuerBenutzer
    End Enum

    ''' <summary>
    ''' ID of the user currently shown in the detail fields; 0 stands for the new-user entry and
    ''' makes SaveData create a record instead of updating one.
    ''' </summary>
    Private mIDUser As Integer = 0
    ''' <summary>
    ''' Whether the login name denotes a Windows group; set when a user is loaded, by the search
    ''' dialog and by the name check, and passed to CreateNewUser.
    ''' </summary>
    Private mWinGroup As Boolean = False
    ''' <summary>
    ''' Maps right ID to display text; FillUserRights builds the checklist from it.
    ''' </summary>
    Private mUserRights As Hashtable
    Private mConnection As Object = Nothing
    Private mUserTableName As String = ""
    Private mAppTitle As String = ""
    Private mHelpTopicIdSearchUser As String = ""
    Private mAppHelpPath As String = ""
    ''' <summary>
    ''' Parallel to lst_User.Items: entry i is the ID_User of list item i, and the last entry is 0
    ''' for "Neuer Benutzer".
    ''' </summary>
    Private _Benutzernummern As List(Of Integer) = New List(Of Integer)()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Assigning the table rebuilds the checklist at once, all unchecked. It must be set before any
    ''' user is selected, because LoadUserData calls FillUserRights, which enumerates this table and
    ''' throws when it is Nothing.
    ''' </summary>
    Public Property UserRights As Hashtable
        Get
            Return mUserRights
        End Get
        Set(value As Hashtable)
            mUserRights = value
            FillUserRights()
        End Set
    End Property

    Public Property Connection As Object
        Get
            Return mConnection
        End Get
        Set(value As Object)
            mConnection = value
        End Set
    End Property

    Property UserTableName As String
        Get
            Return mUserTableName
        End Get
        Set(value As String)
            mUserTableName = value
        End Set
    End Property

    Property AppTitle As String
        Get
            Return mAppTitle
        End Get
        Set(value As String)
            mAppTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the user list sorted by Username and selects the entry whose ID equals
    ''' SelectUserID, or index 0 when none matches or -1 is passed. Example: rows Admin (ID 1) and
    ''' Bob (ID 5) give items Admin, Bob, Neuer Benutzer with IDs 1, 5, 0, and FillUsers(5) selects
    ''' index 1.
    ''' </summary>
    Private Sub FillUsers(Optional SelectUserID As Integer = -1)

        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the query blocks the UI thread.
        Application.DoEvents()
        Dim myAccess As New clsAccess
        Dim mySQL As String
        Dim myDataSet As DataSet
        Dim mySelectedIndex As Integer = 0

        mySQL = "SELECT * FROM " & mUserTableName & " ORDER BY Username"
        myDataSet = myAccess.GetDataSet(mConnection, mySQL, 0, False, Nothing, True, 0)

        lst_User.Items.Clear()
        _Benutzernummern.Clear()

        For i = 0 To myDataSet.Tables(0).Rows.Count - 1
            ' Rows default to the database-user picture; only WinAuth true selects a Windows
            ' picture, and WinGroup is read just in that case.
            Dim myPic As eBenutzerbild = eBenutzerbild.Datenbankbenutzer
            If CType(myDataSet.Tables(0).Rows(i).Item("WinAuth"), Boolean) = True Then
                If CType(myDataSet.Tables(0).Rows(i).Item("WinGroup"), Boolean) = True Then
                    myPic = eBenutzerbild.WindowsGruppe
                Else
                    myPic = eBenutzerbild.WindowsBenutzer
                End If
            End If
            lst_User.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(myDataSet.Tables(0).Rows(i).Item("Username").ToString, CType(myPic, Integer)))
            ' The ID is added in the same iteration as the list item so both lists keep equal
            ' indices.
            _Benutzernummern.Add(CType(myDataSet.Tables(0).Rows(i).Item("ID_User"), Integer))
            If SelectUserID = CType(myDataSet.Tables(0).Rows(i).Item("ID_User"), Integer) Then
                mySelectedIndex = i
            End If
        Next
        ' The new-user entry is always appended last with ID 0, so the list is never empty even
        ' when the table has no rows.
        lst_User.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Neuer Benutzer", CType(eBenutzerbild.NeuerBenutzer, Integer)))
        _Benutzernummern.Add(0)

        ' Setting the selection raises SelectedIndexChanged, which loads the chosen user; the
        ' count test always passes because of the entry added above.
        If lst_User.Items.Count > 0 Then lst_User.SelectedIndex = mySelectedIndex

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows either an empty form for a new user (ID 0) or the stored data and rights of an
    ''' existing one. It first rebuilds the checklist from mUserRights, so every right starts
    ''' unchecked before stored values are applied.
    ''' </summary>
    Private Sub LoadUserData(IDUser As Integer)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Call FillUserRights()

        Application.DoEvents()

        Dim myRessources As New clsRessourcen
        Dim myDBUser As clsDatabaseUser

        If IDUser = 0 Then
            mIDUser = 0
            GruppeDetails.Text = "Neuen Benutzer anlegen"
            lblUserInfo.Text = "Legen Sie hier einen neuen Benutzer an."

            txtAnmeldename.Text = ""
            txtPass1.Text = ""
            txtPass2.Text = ""
            txtRemark.Text = ""
            ' Checking this option raises optWindowsAuth_CheckedChanged, which disables the
            ' password fields; the settings below run afterwards and enable them for a new user.
            optWindowsAuth.Checked = True

            txtAnmeldename.Properties.ReadOnly = False
            btnSearchUser.Enabled = True
            btnCheckUserName.Enabled = True
            optDataBaseAuth.Enabled = True
            optWindowsAuth.Enabled = True
            KennwortfelderFreigeben(True)

            Kopfschaltflaechen.Freigeben(GruppeDetails, cKnopfLoeschen, False)
            Kopfschaltflaechen.Freigeben(GruppeDetails, cKnopfSperre, False)
            ' A new user has no lock state, so the lock button is disabled and shows the open-lock
            ' icon.
            SperrknopfSetzen(False)

            mWinGroup = False
            RechteFreigeben(True)
            AlleRechteSetzen(False)
        Else
            GruppeDetails.Text = "Nutzerdaten verwalten"

            ' Verhindern, dass ständig der aktuell ausgewählte Benutzer neu geladen wird:
            If IDUser <> mIDUser Then

                ' --------------------------------------------------------------------------------
                ' Ab hier geht es weiter, wenn ein anderer Benutzer als der aktuelle angewählt ist

                mIDUser = IDUser
                ' The record is read through clsDatabaseUser; the detail fields are filled only
                ' when LoadUser returns True, while mIDUser already holds the new ID.
                myDBUser = New clsDatabaseUser(mConnection, mUserTableName)
                If myDBUser.LoadUser(IDUser) Then
                    txtAnmeldename.Text = myDBUser.Username
                    txtPass1.Text = myDBUser.Password
                    txtPass2.Text = myDBUser.Password
                    txtRemark.Text = myDBUser.Remark
                    mWinGroup = myDBUser.WindowsGroup
                    If myDBUser.WindowsAuthentification Then
                        ' Checking either option raises CheckedChanged and may enable the password
                        ' fields; KennwortfelderFreigeben(False) further down runs later and keeps
                        ' them disabled for existing users.
                        optWindowsAuth.Checked = True
                    Else
                        optDataBaseAuth.Checked = True
                    End If

                    ' Alle Rechte können nierieden Admin verändert werden,
                    ' auch nicht beim Admin selbst, wenn er angemeldet ist:
                    RechteFreigeben(Not myDBUser.IsAdmin)
                End If

                ' Only the exact, case-sensitive name "Admin" makes the login name read-only.
                txtAnmeldename.Properties.ReadOnly = (txtAnmeldename.Text = "Admin")
                ' Searching and checking Windows names is only offered while a new user is being
                ' created.
                btnSearchUser.Enabled = False
                btnCheckUserName.Enabled = False
                KennwortfelderFreigeben(False)

                Kopfschaltflaechen.Freigeben(GruppeDetails, cKnopfLoeschen, True)
                DisplayUserDescription(myDBUser)

                Application.DoEvents()

                ' Rechte laden:
                For i = 0 To lstUserRights.Items.Count - 1
                    Dim myItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem = lstUserRights.Items.Item(i)
                    ' A right counts as granted only when GetUserRight returns 1; the right ID is
                    ' the item's Value, that is the key from mUserRights.
                    If myDBUser.GetUserRight(CType(myItem.Value, Integer), 0) = 1 Then
                        myItem.CheckState = CheckState.Checked
                    Else
                        myItem.CheckState = CheckState.Unchecked
                    End If
                Next
                ' Ende Rechte

            End If

        End If

        Me.Cursor = Cursors.Default
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Writes the status line and enables the lock button with the icon matching the user's state.
    ''' Example: an unlocked non-group user Bob who never logged in gives "Bob (Letztes Login: noch
    ''' kein Login, Account Status: normal)"; for a Windows group the last-login part is left out.
    ''' </summary>
    Private Sub DisplayUserDescription(ByRef oUser As clsDatabaseUser)

        Dim myLastLogin As String
        Dim myLock As String

        ' Comparing with Nothing tests for the default value of the type, which marks a user who
        ' never logged in.
        If oUser.LastLogin = Nothing Then
            myLastLogin = "noch kein Login"
        Else
            myLastLogin = oUser.LastLogin.ToString
        End If

        Kopfschaltflaechen.Freigeben(GruppeDetails, cKnopfSperre, True)

        If oUser.Locked Then
            myLock = "gesperrt"
        Else
            myLock = "normal"
        End If
        SperrknopfSetzen(oUser.Locked)

        If oUser.WindowsGroup Then
            lblUserInfo.Text = oUser.Username & " (Account Status: " & myLock & ")"
        Else
            lblUserInfo.Text = oUser.Username & " (Letztes Login: " & myLastLogin & ", Account Status: " & myLock & ")"
        End If

    End Sub

    ''' <summary>
    ''' Knopf returns the header button for the key; when none exists, icon and tooltip stay as they
    ''' are. A locked account shows the closed lock with the tooltip to unlock it, an unlocked one
    ''' the open lock with the tooltip to lock it.
    ''' </summary>
    Private Sub SperrknopfSetzen(Gesperrt As Boolean)

        Dim myBtn As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Kopfschaltflaechen.Knopf(GruppeDetails, cKnopfSperre)
        If myBtn Is Nothing Then Exit Sub
        Dim myRessources As New clsRessourcen

        If Gesperrt Then
            myBtn.ImageOptions.Image = myRessources.GetImage(eIcons16.Lock)
            myBtn.ToolTip = "Account freigeben"
        Else
            myBtn.ImageOptions.Image = myRessources.GetImage(eIcons16.Lock_Open)
            myBtn.ToolTip = "Account sperren"
        End If

    End Sub

    Private Sub KennwortfelderFreigeben(Freigegeben As Boolean)

        txtPass1.Enabled = Freigegeben
        txtPass2.Enabled = Freigegeben

    End Sub

    ''' <summary>
    ''' Enables or disables the checklist together with its two set-all buttons, so none of these
    ''' controls can change the rights of an admin.
    ''' </summary>
    Private Sub RechteFreigeben(Freigegeben As Boolean)

        lstUserRights.Enabled = Freigegeben

        Kopfschaltflaechen.Freigeben(GruppeRechte, cKnopfAlleAn, Freigegeben)
        Kopfschaltflaechen.Freigeben(GruppeRechte, cKnopfAlleAus, Freigegeben)

    End Sub

    ''' <summary>
    ''' Adds one unchecked item per table entry, with the key as value and the text as caption; the
    ''' order follows Hashtable enumeration and is not sorted.
    ''' </summary>
    Private Sub FillUserRights()

        'Hauptansicht vorbereiten:
        lstUserRights.Items.Clear()

        Dim myEnumerator As IDictionaryEnumerator = mUserRights.GetEnumerator
        While (myEnumerator.MoveNext())
            ' Array.Sort geht leider bei Hashtable nicht
            Dim myEntry As DictionaryEntry
            myEntry = myEnumerator.Current
            lstUserRights.Items.Add( _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(myEntry.Key, myEntry.Value.ToString, CheckState.Unchecked))
        End While

    End Sub

    ''' <summary>
    ''' Checks or unchecks every right in the list; only the checklist changes, and nothing is
    ''' written until SaveData runs.
    ''' </summary>
    Private Sub AlleRechteSetzen(Gesetzt As Boolean)

        Dim myState As CheckState = CheckState.Unchecked

        If Gesetzt Then myState = CheckState.Checked
        For i = 0 To lstUserRights.Items.Count - 1
            lstUserRights.Items.Item(i).CheckState = myState
        Next

    End Sub

    ''' <summary>
    ''' Validates the input, creates or updates the user record and then writes every right from the
    ''' checklist. An empty login name ends it silently, and OnlyIfExists set to True also ends it
    ''' while the new-user entry is loaded.
    ''' </summary>
    Private Sub SaveData(Optional OnlyIfExists As Boolean = False)

        ' Das Passwort wird nur in der Datenbank gespeichert, nicht aber bei Windows-Benutzern
        Dim myUser As String = txtAnmeldename.Text.Trim
        Dim myPass As String = txtPass1.Text.Trim
        Dim myConfirm As String = txtPass2.Text.Trim
        Dim myRemark As String = txtRemark.Text.Trim
        Dim myWinAuth As Boolean

        If myUser = "" Then Exit Sub
        If OnlyIfExists And mIDUser = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        ' Database logins need a non-empty password typed the same way twice; entering "abc" and
        ' then "abd" clears the confirmation field and stops.
        If optDataBaseAuth.Checked Then
            If myPass = "" Then
                Me.Cursor = Cursors.Default
                clsMeldung.Zeige("Bitte geben Sie ein Kennwort für den Datenbankbenutzer ein.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If myPass <> myConfirm Then
                Me.Cursor = Cursors.Default
                clsMeldung.Zeige("Bitte geben Sie zweimal das gleich Kennwort an.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPass2.Text = ""
                Exit Sub
            End If
        Else
            ' Kontrolle des Windows-Benutzers, wenn es ein neuer Benutzer ist:
            Dim myWinUser As New clsWindowsUserManagement

            ' Only a new Windows login is verified; a name that fails the check can still be added
            ' if the user answers Yes.
            If mIDUser = 0 Then
                If myWinUser.CheckUserName(myUser, String.Empty) = False Then
                    Me.Cursor = Cursors.Default
                    If clsMeldung.Zeige("Der angegebene Benutzername konnte nicht überprüft werden." & vbCrLf & vbCrLf & "Wollen Sie diesen Benutzer trotzdem hinzufügen?", mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        Me.Cursor = Cursors.WaitCursor
                    End If
                End If
            End If
        End If

        ' mWinGroup, set by loading, search or name check, decides whether a new record is marked
        ' as a Windows group.
        myWinAuth = optWindowsAuth.Checked
        Dim myDBUser As New clsDatabaseUser(mConnection, mUserTableName)
        If mIDUser = 0 Then
            If Not myDBUser.CreateNewUser(myUser, myPass, myWinAuth, mWinGroup, myRemark) Then
                Me.Cursor = Cursors.Default
                clsMeldung.Zeige("Der angegebene Benutzer kann ich der aktuellen Datenbank nicht erzeugt werden." & vbCrLf & "Ggf. ist der Benutzer bereits vorhanden.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

        Else
            With myDBUser
                .LoadUser(mIDUser)
                ' For an existing user, password, remark and authentication type are set on the
                ' loaded object and Store is called; the name is changed only when it differs from
                ' the trimmed text.
                .SetNewPassword("", myPass, True)
                ' Per Makro darf der Admin umbenannt werden, aber nur, wenn alle Verbindungen getrennt sind!
                If .Username <> txtAnmeldename.Text.Trim Then .SetNewUserName(txtAnmeldename.Text.Trim)
                .Remark = myRemark
                .WindowsAuthentification = myWinAuth
                .Store()
            End With
        End If

        ' Rechte speichern:
        For i = 0 To lstUserRights.Items.Count - 1
            Dim myItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem = lstUserRights.Items.Item(i)
            ' Only numeric right keys are written; each checked item gives 1 and each unchecked
            ' one gives 0.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myItem.Value) Then
                Call myDBUser.SetUserRight(CType(myItem.Value, Integer), If(myItem.CheckState = CheckState.Checked, 1, 0), 0)
            End If
        Next
        ' Ende Rechte

        If mIDUser = 0 Then FillUsers(myDBUser.IDUser)
        ' For a new user the line above reloads the list and selects the entry with
        ' myDBUser.IDUser; UpdateListItem then refreshes caption and picture, which matters for an
        ' existing user whose name or login type changed.
        Call UpdateListItem(myDBUser)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Finds the user's list position through _Benutzernummern and replaces that item with the
    ''' current name and picture; if the ID is not listed, nothing changes.
    ''' </summary>
    Private Sub UpdateListItem(oUser As clsDatabaseUser)

        For i As Integer = 0 To _Benutzernummern.Count - 1
            If _Benutzernummern(i) = oUser.IDUser Then
                Dim myPic As eBenutzerbild = eBenutzerbild.Datenbankbenutzer
                If oUser.WindowsAuthentification Then
                    If oUser.WindowsGroup Then
                        myPic = eBenutzerbild.WindowsGruppe
                    Else
                        myPic = eBenutzerbild.WindowsBenutzer
                    End If
                End If
                lst_User.Items(i) = New DevExpress.XtraEditors.Controls.ImageListBoxItem(oUser.Username.ToString, CType(myPic, Integer))
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Dispatches the detail group's header buttons by key to saving, deleting or toggling the
    ''' lock.
    ''' </summary>
    Private Sub GruppeDetails_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles GruppeDetails.CustomButtonClick

        ' Aktion nach Schaltfläche ausführen:
        Select Case Kopfschaltflaechen.KennungVon(e)

            Case cKnopfSpeichern
                Call SaveData()

            Case cKnopfLoeschen
                Call BenutzerLoeschen()

            Case cKnopfSperre
                Call SperreUmschalten()

        End Select

    End Sub

    ''' <summary>
    ''' The rights group's buttons switch all rights in the checklist on or off.
    ''' </summary>
    Private Sub GruppeRechte_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles GruppeRechte.CustomButtonClick

        ' Aktion nach Schaltfläche ausführen:
        Select Case Kopfschaltflaechen.KennungVon(e)

            Case cKnopfAlleAn
                Call AlleRechteSetzen(True)

            Case cKnopfAlleAus
                Call AlleRechteSetzen(False)

        End Select

    End Sub

    ''' <summary>
    ''' Opens the user picker for a single selection and copies the first chosen name into the login
    ''' field. Categories are checked in the order users, groups, domain users, domain groups; the
    ''' first non-empty one wins and sets mWinGroup.
    ''' </summary>
    Private Sub btnSearchUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearchUser.Click

        Using myDialog As New frmUserManagement(mAppHelpPath, mHelpTopicIdSearchUser)
        Dim myResult As Microsoft.VisualBasic.Collection

        With myDialog
            .MultiSelect = False
            Call myDialog.ShowDialog(Me)

            If .DialogResult = Windows.Forms.DialogResult.OK Then
                myResult = .SelectedUsers(frmUserManagement.eUserType.Users)
                If myResult.Count > 0 Then
                    ' Microsoft.VisualBasic.Collection is 1-based, so Item(1) is the first
                    ' selected entry.
                    txtAnmeldename.Text = myResult.Item(1).ToString
                    mWinGroup = False
                    Exit Sub
                End If

                myResult = .SelectedUsers(frmUserManagement.eUserType.Groups)
                If myResult.Count > 0 Then
                    txtAnmeldename.Text = myResult.Item(1).ToString
                    mWinGroup = True
                    Exit Sub
                End If

                myResult = .SelectedUsers(frmUserManagement.eUserType.DomainUsers)
                If myResult.Count > 0 Then
                    txtAnmeldename.Text = myResult.Item(1).ToString
                    mWinGroup = False
                    Exit Sub
                End If

                myResult = .SelectedUsers(frmUserManagement.eUserType.DomainGroups)
                If myResult.Count > 0 Then
                    txtAnmeldename.Text = myResult.Item(1).ToString
                    mWinGroup = True
                    Exit Sub
                End If

            End If
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Verifies the typed name with clsWindowsUserManagement and sets mWinGroup from the type it
    ''' reports: "Group" marks a group, anything else a user. A failed check leaves mWinGroup
    ''' unchanged.
    ''' </summary>
    Private Sub btnCheckUserName_Click(sender As Object, e As EventArgs) Handles btnCheckUserName.Click

        Dim myWinUsers As New clsWindowsUserManagement
        Dim myUserType As String = ""

        If txtAnmeldename.Text.Trim = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        If myWinUsers.CheckUserName(txtAnmeldename.Text.Trim, myUserType) Then
            Me.Cursor = Cursors.Default
            clsMeldung.Zeige("Der angegebene Anmeldename wurde erfolgreich geprüft.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If myUserType = "Group" Then
                mWinGroup = True
            Else
                mWinGroup = False
            End If
        Else
            Me.Cursor = Cursors.Default
            clsMeldung.Zeige("Der angegebene Anmeldename konnte nicht gefunden werden.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Handles both option buttons: Windows authentication disables the password fields and offers
    ''' search and check, and database authentication does the opposite.
    ''' </summary>
    Private Sub optWindowsAuth_CheckedChanged(sender As Object, e As EventArgs) Handles optWindowsAuth.CheckedChanged, optDataBaseAuth.CheckedChanged

        If optWindowsAuth.Checked Then
            Call KennwortfelderFreigeben(False)
            btnCheckUserName.Enabled = True
            btnSearchUser.Enabled = True
        Else
            Call KennwortfelderFreigeben(True)
            btnCheckUserName.Enabled = False
            btnSearchUser.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Maps the selected list index to a user ID through the parallel list; index -1 (nothing
    ''' selected) is ignored.
    ''' </summary>
    Private Sub lst_User_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_User.SelectedIndexChanged

        Dim myIndex As Integer = lst_User.SelectedIndex

        If myIndex >= 0 AndAlso myIndex < _Benutzernummern.Count Then
            Me.Cursor = Cursors.WaitCursor
            LoadUserData(_Benutzernummern(myIndex))
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Deletes the loaded user after confirmation and reloads the list, which then selects the
    ''' first entry. The lookup matches only rows with WinAuth=0 and WinGroup=0, so the name test
    ''' blocks only the database user Admin, in any letter case; for Windows accounts no row matches
    ''' and the test does not apply.
    ''' </summary>
    Private Sub BenutzerLoeschen()

        ' Benutzer aus der Datenbank löschen:

        Dim myAccess As New clsAccess
        Dim mySQL As String
        Dim myUser As String

        If mIDUser > 0 Then
            mySQL = "SELECT Username FROM " & mUserTableName _
                    & " WHERE ID_User=" & mIDUser & " AND WinAuth=0 AND WinGroup=0"

            myUser = clsGlobalFunctions.NZ(myAccess.ExecuteScalar(mConnection, mySQL, 0, Nothing, True), "").ToString
            ' Ggf. ist DBTEST_USER nicht "Admin", dann aber auch in clsGlobalFunctions ändern
            If myUser.Trim.ToUpper = "Admin".ToUpper Then
                clsMeldung.Zeige("Dieser Datenbankbenutzer kann nicht gelöscht werden.", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If clsMeldung.Zeige("Möchten Sie diesen Benutzer wirklich löschen?", mAppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    mySQL = "DELETE FROM " & mUserTableName _
                            & " WHERE ID_User=" & mIDUser
                    Call myAccess.Execute(mConnection, mySQL, 0, Nothing, True)

                    FillUsers()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Toggles the lock flag of the loaded user, and unlocking also resets LoginErrors to 0.
    ''' DisplayUserDescription then shows the new state and swaps the button icon.
    ''' </summary>
    Private Sub SperreUmschalten()

        ' Benutzer sperren:

        Dim myDBUser As clsDatabaseUser

        If mIDUser = 0 Then Exit Sub

        myDBUser = New clsDatabaseUser(mConnection, mUserTableName)
        If myDBUser.LoadUser(mIDUser) Then
            If myDBUser.Locked Then
                myDBUser.Locked = False
                myDBUser.LoginErrors = 0
            Else
                myDBUser.Locked = True
            End If
            DisplayUserDescription(myDBUser)
        End If

    End Sub

    ''' <summary>
    ''' The list is filled only when the form is shown, so the host's property assignments made
    ''' after construction are already in place.
    ''' </summary>
    Private Sub frmEditUser_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        FillUsers()
    End Sub

    ''' <summary>
    ''' Closes the form without calling SaveData.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.Close()
    End Sub

End Class
End Namespace
