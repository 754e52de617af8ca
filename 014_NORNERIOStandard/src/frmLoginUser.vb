' A login dialog that signs a user in either by name and password from a database user table or by
' the current Windows account, then hands the resulting clsDatabaseUser to the caller through
' User. The constructor stores the connection, table name and flags, selects database login and
' fills the user list. Setting AllowWinUser afterwards may switch the dialog to Windows login if
' the table holds Windows logins. The OK button runs CheckWinLogin or CheckLogin according to the
' selected option; each builds a new clsDatabaseUser in mUser and resets it to Nothing on failure,
' and only success closes the dialog with OK.
Imports NORNERIO.Standard.Components

Public Class frmLoginUser

    ''' <summary>
    ''' Held as Object and passed unchanged to clsDatabaseUser and clsAccess, which do all database
    ''' work.
    ''' </summary>
    Private mConnection As Object = Nothing
    Private mUserTableName As String
    Private mAppTitle As String
    Private mFillUsers As Boolean

    Private mAllowWinUser As Boolean
    ''' <summary>
    ''' Written by the AllowWinUser setter and by both login checks, so after a Cancel it may still
    ''' hold the object the setter created; callers should test DialogResult first.
    ''' </summary>
    Private mUser As clsDatabaseUser = Nothing

    Public Sub New(ByVal Connection As Object,
                   ByVal UserTableName As String,
                   ByVal FillUsers As Boolean,
                   ByVal AppTitle As String,
                   Optional ByVal AppHelpPath As String = "",
                   Optional ByVal HelpTopicId As String = "")

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Die Hilfe nur aktivieren, wenn eine gültige Datei angegeben wurde.
        If System.IO.File.Exists(AppHelpPath) Then
            ' Help is wired to the whole form only when the given path names an existing file, so
            ' a missing help file leaves help off without an error.
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' Fügen Sie Initialisierungen unter dem Aufruf InitializeComponent() hinzu.
        Me.mConnection = Connection
        Me.mUserTableName = UserTableName
        Me.mFillUsers = FillUsers
        Me.mAppTitle = AppTitle

        ' Database login is the default; Windows login can only be turned on later through
        ' AllowWinUser.
        Me.opt_DatabaseAuth.Checked = True
        Me.opt_WindowsAuth.Enabled = False

        ' FillUserCombo reads mFillUsers, mConnection and UserTableName, so it must run after
        ' those fields are assigned above.
        Me.FillUserCombo()

        Me.btnUebernehmen.Focus()

    End Sub

    ''' <summary>
    ''' Liefert ein Benutzerobjekt.
    ''' </summary>
    Public ReadOnly Property User() As clsDatabaseUser
        Get
            Return Me.mUser
        End Get
    End Property

    ''' <summary>
    ''' Setzt das Connection Object.
    ''' </summary>
    Public Property Connection() As Object
        Set(ByVal value As Object)
            ' Changing the connection does not refill the user list; call FillUserCombo again if
            ' the list should reflect it.
            Me.mConnection = value
        End Set
        Get
            Return Me.mConnection
        End Get
    End Property

    ''' <summary>
    ''' Setzt die Tabelle, in der die Benutzermanagement Tabellen liegen.
    ''' </summary>
    Public Property UserTableName() As String
        Set(ByVal value As String)
            Me.mUserTableName = value
        End Set
        Get
            Return Me.mUserTableName
        End Get
    End Property

    ''' <summary>
    ''' Bestimmt ob die Benutzerliste aufgefüllt werden soll.
    ''' </summary>
    Public Property FillUsers() As Boolean
        Set(ByVal value As Boolean)
            Me.mFillUsers = value
        End Set
        Get
            Return Me.mFillUsers
        End Get
    End Property

    ''' <summary>
    ''' Erlaubt den Login von Benutzern, welche mit ihrem Windowslogin gebunden sind (und somit in der Tabelle zu finden sind)
    ''' </summary>
    Public Property AllowWinUser() As Boolean
        Set(ByVal value As Boolean)
            Me.mAllowWinUser = value
            If value Then

                ' The user object is created here only to ask HasWinLogins, and it stays in mUser.
                Me.mUser = New clsDatabaseUser(Me.mConnection, Me.mUserTableName)

                If Me.mUser.HasWinLogins Then

                    Dim info() As String

                    Dim WinUserMgnt As New clsWindowsUserManagement
                    Dim curUserName As String = WinUserMgnt.GetCurrentUserName

                    info = curUserName.Split("\"c)

                    ' Checking this option raises opt_WindowsAuth_CheckedChanged, which hides the
                    ' user list and disables the password box.
                    Me.opt_WindowsAuth.Enabled = True
                    Me.opt_WindowsAuth.Checked = True

                End If

            Else
                ' Re-selecting database login raises CheckedChanged as well and restores the list
                ' and password box.
                Me.opt_DatabaseAuth.Checked = True
                Me.opt_WindowsAuth.Enabled = False
            End If
        End Set
        Get
            Return Me.mAllowWinUser
        End Get
    End Property


    Public Sub FillUserCombo()

        Dim mDB As New clsAccess
        Dim ds As DataSet
        Dim sqlstr As String
        Dim Index As Integer

        Me.cboUser.Items.Clear()

        If Me.mFillUsers Then

            ' Only accounts with WinAuth=0 are listed, sorted by name, since Windows-bound
            ' accounts log in without a password.
            sqlstr = "SELECT Username FROM " & Me.UserTableName & " WHERE WinAuth=0 ORDER BY Username"

            ds = mDB.GetDataSet(Me.mConnection, sqlstr, 0, False, Nothing)

            ' The first column of each row, the Username, becomes one list entry.
            For Index = 0 To ds.Tables(0).Rows.Count - 1
                Me.cboUser.Items.Add(ds.Tables(0).Rows(Index)(0).ToString)
            Next

            ' With a filled list the user must pick an existing name; a single entry is
            ' preselected, which lets the Shown handler jump straight to the password.
            Me.cboUser.DropDownStyle = ComboBoxStyle.DropDownList
            If Me.cboUser.Items.Count = 1 Then
                Me.cboUser.SelectedIndex = 0
            End If

        Else

            ' Without a list the combo box accepts a typed user name.
            Me.cboUser.DropDownStyle = ComboBoxStyle.DropDown

        End If

        Dim WinUserMgnt As New clsWindowsUserManagement

        ' This field is shown only in Windows login mode, where it displays the account that will
        ' be checked.
        Me.txtUserName.Text = WinUserMgnt.GetCurrentUserName

    End Sub

    Private Function CheckWinLogin() As Boolean

        Dim WinUserMgnt As New clsWindowsUserManagement
        Dim winident As System.Security.Principal.WindowsIdentity

        Me.mUser = New clsDatabaseUser(Me.mConnection, Me.mUserTableName)

        Cursor = Cursors.WaitCursor

        ' If the table has no Windows logins the method returns False with no message, leaving the
        ' dialog open.
        If Me.mUser.HasWinLogins Then
            winident = WinUserMgnt.GetCurrentUser

            ' LoginWinUser alone decides success; the dialog closes with OK only on True.
            If Me.mUser.LoginWinUser Then
                Cursor = Cursors.Default
                Return True
            Else
                Cursor = Cursors.Default
                MsgBox("Login nicht möglich: Windows Benutzer nicht in der Datenbank vorhanden", MsgBoxStyle.Exclamation, Me.mAppTitle)
            End If
        End If

        Cursor = Cursors.Default
        ' Clearing mUser keeps User at Nothing after a failed Windows login.
        Me.mUser = Nothing
        Return False

    End Function

    Private Function CheckLogin() As Boolean

        Dim logError As clsDatabaseUser.eLoginError
        Dim user As String
        Dim pass As String

        ' Both user name and password are trimmed, so leading or trailing spaces in a password are
        ' never part of the check.
        user = Me.cboUser.Text.ToString.Trim
        pass = Me.txtPass.Text.Trim
        ' Starting value of the error code before LoginDBUser is given it to report why a login
        ' failed.
        logError = clsDatabaseUser.eLoginError.LoginOk

        Me.mUser = New clsDatabaseUser(Me.mConnection, Me.mUserTableName)

        ' A name LoadUser cannot find shows the same message as the NoUser error code.
        If Me.mUser.LoadUser(user) Then
            If Me.mUser.LoginDBUser(user, pass, logError) Then
                Return True
            Else
                ' A failure code not listed here shows no message, but the login still fails and
                ' mUser is cleared.
                Select Case logError
                    Case clsDatabaseUser.eLoginError.NoUser
                        MsgBox("Login nicht möglich: Unbekannter Benutzer", MsgBoxStyle.Exclamation, Me.mAppTitle)
                    Case clsDatabaseUser.eLoginError.WrongPassword
                        MsgBox("Login nicht möglich: Falsches Passwort", MsgBoxStyle.Exclamation, Me.mAppTitle)
                    Case clsDatabaseUser.eLoginError.AccountLocked
                        MsgBox("Login nicht möglich: Konto gesperrt", MsgBoxStyle.Exclamation, Me.mAppTitle)
                    Case clsDatabaseUser.eLoginError.GeneralError
                        MsgBox("Login nicht möglich: Allgemeiner Fehler", MsgBoxStyle.Exclamation, Me.mAppTitle)
                End Select
                Me.mUser = Nothing
                Return False
            End If
        Else
            MsgBox("Login nicht möglich: Unbekannter Benutzer", MsgBoxStyle.Exclamation, Me.mAppTitle)
            Me.mUser = Nothing
            Return False
        End If

    End Function

    Private Sub btnUebernehmen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUebernehmen.Click

        ' On a failed check nothing happens, so the dialog stays open for another try.
        If opt_WindowsAuth.Checked Then
            If Me.CheckWinLogin Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            If Me.CheckLogin Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub

    Private Sub txtPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass.GotFocus
        ' Selecting the whole password makes new typing replace it rather than append.
        Me.txtPass.SelectAll()
    End Sub

    Private Sub txtPass_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPass.KeyUp
    End Sub

    Private Sub frmLoginUser_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' With exactly one listed user preselected, focus goes to the password; otherwise the user
        ' must choose or type a name first.
        If Me.mFillUsers And Me.cboUser.Items.Count = 1 Then
            Me.txtPass.Focus()
        Else
            Me.cboUser.Focus()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub opt_WindowsAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_WindowsAuth.CheckedChanged

        ' These two lines set the baseline from the database option; the branch below then
        ' overrides the password box for each mode.
        Me.cboUser.Enabled = Me.opt_DatabaseAuth.Checked
        Me.txtPass.Enabled = Me.opt_DatabaseAuth.Checked

        If Me.opt_WindowsAuth.Checked Then
            Me.txtUserName.Visible = True
            ' The password is cleared when switching to Windows login so no typed value remains in
            ' the hidden path.
            Me.txtPass.Text = ""
            Me.txtPass.Enabled = False
            Me.cboUser.Visible = False
            Me.lblBenutzername.Text = "Anmeldename:"
        Else
            Me.txtUserName.Visible = False
            Me.txtPass.Enabled = True
            Me.cboUser.Visible = True
            Me.lblBenutzername.Text = "Benutzer:"
        End If

    End Sub

End Class
