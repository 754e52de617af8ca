Namespace Components.Forms
Public Class frmUserLogin

#Region "Members"

    '================================================================================
    ' Members
    '================================================================================
    Private mConnection As Object
    Private mUserTableName As String
    Private mAppTitle As String
    Private mFillUsers As Boolean
    Private mAllowWinUser As Boolean
    Private mUser As clsDatabaseUser = Nothing

#End Region

#Region "Properties"

    '================================================================================
    ' Properties
    '================================================================================

    ''' <summary>
    ''' Returns the authentifiated user if LoginOk is returned
    ''' </summary>
    Public ReadOnly Property User() As clsDatabaseUser
        Get
            ' Read this only after the dialog returns DialogResult.OK. After any failed attempt it
            ' is Nothing.
            Return mUser
        End Get
    End Property

    ''' <summary>
    ''' Property Connection: The connection to be used to verify
    ''' the login.
    ''' </summary>
    ''' <value>Connection object is of Object type</value>
    ''' <returns>The connection object</returns>
    Public Property Connection() As Object
        Get
            Return mConnection
        End Get
        Set(ByVal Value As Object)
            mConnection = Value
        End Set
    End Property

    ''' <summary>
    ''' Property UserTableName: The table to be used as an user table
    ''' </summary>
    ''' <value>Name of the table containing the users of the 
    ''' authentification database. Typically 'tblUsers'</value>
    ''' <returns>Table Name  expected type String</returns>
    Public Property UserTableName() As String
        Get
            Return mUserTableName
        End Get
        Set(ByVal Value As String)
            mUserTableName = Value
        End Set
    End Property

    ''' <summary>
    ''' Property FillUsers: When true the existing users in the table
    ''' will be preloaded into the combobox to avoid enter username
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks>Only the form is prefilled with the users list. The class
    ''' as such does not make any assumption on how to fill users.</remarks>
    Public Property FillUsers() As Boolean
        Get
            Return mFillUsers
        End Get
        Set(ByVal Value As Boolean)
            mFillUsers = Value
        End Set
    End Property

    ''' <summary>
    ''' When true it allows NT Users to login. Note that the
    ''' NT User must be registred in the User database
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks>Default = False.</remarks>
    Public Property AllowWinUser() As Boolean
        Get
            Return mAllowWinUser
        End Get
        Set(ByVal Value As Boolean)
            mAllowWinUser = Value
            ' This setter uses mConnection and mUserTableName, so set it only after they are
            ' assigned (the parameterized constructor or Connection and UserTableName). It also
            ' replaces mUser, so User is not Nothing afterwards even though no login has happened
            ' yet.
            If Value = True Then
                mUser = New clsDatabaseUser(mConnection, mUserTableName)
                ' If the table has no Windows logins, the Windows option keeps its previous state,
                ' which is disabled after the parameterized constructor.
                If mUser.HasWinLogins Then
                    Dim oUserLogin As New clsWindowsUserManagement
                    Dim u As String = oUserLogin.GetCurrentUserName
                    Dim user() As String = u.Split(CType("\", Char))
                    ' Checking this raises CheckedChanged, which hides the user combo and disables
                    ' the password box.
                    opt_WindowsAuth.Enabled = True
                    opt_WindowsAuth.Checked = True
                End If
            Else
                ' Checking the database option unchecks the Windows option in the same panel, so
                ' CheckedChanged runs and shows the combo again.
                opt_DatabaseAuth.Checked = True
                opt_WindowsAuth.Enabled = False
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    '================================================================================
    ' Methods
    '================================================================================

    ''' <summary>
    ''' Fills the user combo up.
    ''' </summary>
    ''' <remarks>This method is exposed so that if something is modified
    ''' elsewhere, it can be "refreshed" on request.</remarks>
    Public Sub FillUserCombo()
        Dim ra As New clsAccess
        ' Items are cleared first so repeated calls do not add duplicates.
        cboUser.Items.Clear()

        If mFillUsers Then
            Dim r As System.Data.DataSet
            Dim strSel As String
            strSel = mUserTableName
            ' Only users with WinAuth=0 are listed, so Windows-linked accounts never appear in the
            ' combo.
            strSel = "SELECT Username FROM " & strSel & " WHERE WinAuth=0 " & "ORDER BY Username"
            r = ra.GetDataSet(mConnection, strSel, 0, False, Nothing, True, 0)
            Dim i As Integer
            For i = 0 To r.Tables(0).Rows.Count - 1
                cboUser.Items.Add(r.Tables(0).Rows(i).Item(0).ToString())
            Next
            ' DropDownList limits entry to the listed names. Without FillUsers the combo accepts
            ' free text.
            cboUser.DropDownStyle = ComboBoxStyle.DropDownList
            'select the only row
            If cboUser.Items.Count = 1 Then cboUser.SelectedIndex = 0
        Else
            cboUser.DropDownStyle = ComboBoxStyle.DropDown
        End If
        Dim oUserLogin As New clsWindowsUserManagement
        txtUserName.Text = oUserLogin.GetCurrentUserName
    End Sub

    ''' <summary>
    ''' Checks whether the windows user has access to the database
    ''' </summary>
    Private Function CheckWinLogin() As Boolean

        Dim oUserLogin As New clsWindowsUserManagement
        mUser = New clsDatabaseUser(mConnection, mUserTableName)
        Me.Cursor = Cursors.WaitCursor
        If mUser.HasWinLogins Then
            Dim oUser As System.Security.Principal.WindowsIdentity = oUserLogin.GetCurrentUser
            If mUser.LoginWinUser Then
                Me.Cursor = Cursors.Default
                Return True
            Else
                Me.Cursor = Cursors.Default
                MsgBox("Login nicht möglich: Windows Benutzer nicht in der Datenbank vorhanden", MsgBoxStyle.Exclamation, mAppTitle)
            End If
        End If
        ' A failed Windows login leaves User as Nothing. If the table has no Windows logins, no
        ' message is shown.
        Me.Cursor = Cursors.Default
        mUser = Nothing
        Return False

    End Function

    ''' <summary>
    ''' Checks whether the user is OK or not
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function CheckLogin() As Boolean
        ' Leading and trailing spaces are removed from the password as well as the name before
        ' checking.
        Dim sUser As String = cboUser.Text.ToString.Trim
        Dim sPass As String = txtPass.Text.Trim
        Dim iError As clsDatabaseUser.eLoginError = clsDatabaseUser.eLoginError.LoginOk
        mUser = New clsDatabaseUser(mConnection, mUserTableName)
        ' When LoadUser fails, the message is the same as for NoUser.
        If mUser.LoadUser(sUser) = True Then
            If mUser.LoginDBUser(sUser, sPass, iError) = False Then
                ' Error codes other than the three listed cases produce no message, but the login
                ' still fails.
                If iError <> clsDatabaseUser.eLoginError.GeneralError Then
                    Select Case iError
                        Case clsDatabaseUser.eLoginError.NoUser
                            MsgBox("Login nicht möglich: Unbekannter Benutzer", MsgBoxStyle.Exclamation, mAppTitle)
                        Case clsDatabaseUser.eLoginError.WrongPassword
                            MsgBox("Login nicht möglich: Falsches Passwort", MsgBoxStyle.Exclamation, mAppTitle)
                        Case clsDatabaseUser.eLoginError.AccountLocked
                            MsgBox("Login nicht möglich: Konto gesperrt", MsgBoxStyle.Exclamation, mAppTitle)
                    End Select
                Else
                    MsgBox("Login nicht möglich: Allgemeiner Fehler", MsgBoxStyle.Exclamation, mAppTitle)
                End If
                ' Execution falls through to End Function, so the function returns False, the
                ' default Boolean value.
                mUser = Nothing
            Else
                Return True
            End If
        Else
            MsgBox("Login nicht möglich: Unbekannter Benutzer", MsgBoxStyle.Exclamation, mAppTitle)
            mUser = Nothing
            Return False
        End If
    End Function

#End Region

#Region "Events"

    '================================================================================
    ' Events
    '================================================================================


    'Class constructor with parameters
    Public Sub New(ByVal Connection As Object, ByVal UserTableName As String, ByVal FillUsers As Boolean, ByVal AppTitle As String, Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")
        ' This method is called when a new instance of 
        ' this object is created with parameters
        InitializeComponent()
        ' Help is attached only when the file exists. With the default empty path, no help is set.
        If System.IO.File.Exists(AppHelpPath) Then
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If
        mConnection = Connection
        mUserTableName = UserTableName
        mFillUsers = FillUsers
        mAppTitle = AppTitle
        ' This overrides the designer default (Windows option checked). The Windows option becomes
        ' available only through AllowWinUser.
        Me.opt_DatabaseAuth.Checked = True
        Me.opt_WindowsAuth.Enabled = False
        ' This must follow the field assignments above because it reads mFillUsers, mConnection
        ' and mUserTableName.
        Me.FillUserCombo()
        Me.btnUebernehmen.Focus()
    End Sub

    ''' <summary>
    ''' This constructor leaves the connection, table and fill flag unset and keeps the designer
    ''' default of Windows authentication. Set Connection and UserTableName before calling
    ''' FillUserCombo or AllowWinUser.
    ''' </summary>
    Public Sub New()
        ' This method is for standard constructor
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Login pressed
    ''' </summary>
    Private Sub btnUebernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUebernehmen.Click
        If Me.opt_WindowsAuth.Checked Then
            If Me.CheckWinLogin Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Else
            If Me.CheckLogin Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting everything means a retyped password replaces the old one after a failed attempt.
    ''' </summary>
    Private Sub txtPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass.GotFocus
        txtPass.SelectAll()
    End Sub

    Private Sub txtPass_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPass.KeyUp
    End Sub

    ''' <summary>
    ''' Shown the form and focus on the password if the only user is preselected,
    ''' otherwise on the user combo
    ''' </summary>
    Private Sub frmLoginUser_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The password gets focus only when FillUserCombo preselected the single listed user.
        If mFillUsers And cboUser.Items.Count = 1 Then
            Me.txtPass.Focus()
        Else
            cboUser.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Cancel pressed
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler also runs when the Windows option is unchecked, because the database option
    ''' clears it. That makes it the single place that switches the layout for both modes.
    ''' </summary>
    Private Sub opt_WindowsAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_WindowsAuth.CheckedChanged
        cboUser.Enabled = opt_DatabaseAuth.Checked
        txtPass.Enabled = opt_DatabaseAuth.Checked
        If opt_WindowsAuth.Checked Then
            txtUserName.Visible = True
            ' The password is cleared so that a password typed for database login is not kept
            ' while Windows authentication is active.
            txtPass.Text = ""
            txtPass.Enabled = False
            cboUser.Visible = False
            lblBenutzername.Text = "Anmeldename:"
        Else
            txtUserName.Visible = False
            txtPass.Enabled = True
            cboUser.Visible = True
            lblBenutzername.Text = "Benutzer:"
        End If
    End Sub


#End Region


End Class
End Namespace
