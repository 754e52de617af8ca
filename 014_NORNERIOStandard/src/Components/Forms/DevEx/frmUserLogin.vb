' A login dialog that authenticates a user either by name and password against a user table or
' through the current Windows account, and hands the resulting clsDatabaseUser out through User
' with DialogResult OK. The full constructor stores the connection, table name and flags, then
' fills the user combo. Setting AllowWinUser afterwards enables the Windows option when the table
' holds Windows logins. The OK button runs CheckWinLogin or CheckLogin depending on the checked
' option. Each builds a fresh mUser and puts Nothing back into it on every failing path, so a
' failed attempt leaves User empty.
Option Explicit On
Option Strict Off

Imports NORNERIO.Standard.Controls.DevEx

Namespace Components.Forms.DevEx
Public Class frmUserLogin
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Private Member"

    Private mConnection As Object
    Private mUserTableName As String

    Private mAppTitle As String

    Private mFillUsers As Boolean
    Private mAllowWinUser As Boolean

    Private mUser As clsDatabaseUser = Nothing

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Help is wired to the form only when AppHelpPath names an existing file. Windows
    ''' authentication always starts disabled and stays so until AllowWinUser is set to True.
    ''' </summary>
    Public Sub New(ByVal Connection As Object,
                   ByVal UserTableName As String,
                   ByVal FillUsers As Boolean,
                   ByVal AppTitle As String,
                   Optional AppHelpPath As String = "",
                   Optional HelpTopicId As String = "")

        MyBase.New()

        'This Call is required by the Windows Form Designer.
        InitializeComponent()

        If System.IO.File.Exists(AppHelpPath) Then
            With HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' These fields must be assigned before FillUserCombo runs at the end of the constructor,
        ' because it reads mFillUsers, mUserTableName and mConnection.
        mConnection = Connection
        mUserTableName = UserTableName
        mFillUsers = FillUsers
        mAppTitle = AppTitle

        'Standardmäßig Datenbankauthentifizierung nehmen
        opt_DatabaseAuth.Checked = True
        opt_WindowsAuth.Enabled = False

        'Checkt intern, ob die Userdatei existiert und übernimmt die Angezeigten User...
        FillUserCombo()

    End Sub

    ''' <summary>
    ''' Leaves connection, table name and flags unset and does not fill the combo, so the properties
    ''' must be set and FillUserCombo called before the dialog is usable.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This Call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "Property Implementierungen"

    ''' <summary>
    ''' Holds the authenticated user after a successful OK. It is Nothing after a failed attempt,
    ''' but setting AllowWinUser to True also places an object here before any login.
    ''' </summary>
    Public ReadOnly Property User() As clsDatabaseUser
        Get
            Return mUser
        End Get
    End Property

    Public Property Connection() As Object
        Set(ByVal Value As Object)
            mConnection = Value
        End Set
        Get
            Connection = mConnection
        End Get
    End Property

    Public Property UserTableName() As String
        Set(ByVal Value As String)
            mUserTableName = Value
        End Set
        Get
            UserTableName = mUserTableName
        End Get
    End Property

    ''' <summary>
    ''' Only stores the flag; the combo changes only when FillUserCombo is called again.
    ''' </summary>
    Public Property FillUsers() As Boolean
        Set(ByVal Value As Boolean)
            mFillUsers = Value
        End Set

        Get
            FillUsers = mFillUsers
        End Get
    End Property

    ''' <summary>
    ''' Connection and UserTableName must already be set, because setting True builds a
    ''' clsDatabaseUser from them to ask whether Windows logins exist.
    ''' </summary>
    Public Property AllowWinUser() As Boolean
        Set(ByVal Value As Boolean)
            mAllowWinUser = Value
            If Value = True Then
                'Neuer Benutzer wird einfach für den Zugriff auf die Tabelle verwendet, nicht als Benutzer angelegt
                mUser = New clsDatabaseUser(mConnection, mUserTableName)
                ' With no Windows logins in the table, the options stay as they were, so database
                ' authentication remains selected.
                If mUser.HasWinLogins Then
                    opt_WindowsAuth.Enabled = True
                    opt_WindowsAuth.Checked = True
                End If
            Else
                ' Setting False forces database authentication back on and locks the Windows
                ' option.
                opt_DatabaseAuth.Checked = True
                opt_WindowsAuth.Enabled = False
            End If
        End Set
        Get
            AllowWinUser = mAllowWinUser
        End Get
    End Property

#End Region

#Region "Public"

    ''' <summary>
    ''' Rebuilds the combo from scratch on each call, so repeated calls do not duplicate entries.
    ''' </summary>
    Public Sub FillUserCombo()
        Dim lAccess As clsAccess
        Dim lSelect As String
        Dim lDS As DataSet
        Dim i As Integer
        Dim lWinUserManagement As clsWindowsUserManagement

        lAccess = New clsAccess()
        '"Pull-Down" Buttons löschen
        cboUser.Properties.Items.Clear()
        ' When filling, only rows with WinAuth=0 are listed, sorted by name, and typing is
        ' disabled so a listed name must be picked. Otherwise the combo accepts free text.
        If mFillUsers = True Then
            'DBAuth Fill
            'Suchen alle aktiven Einträge aus der DB
            lSelect = "SELECT Username FROM " & mUserTableName & " WHERE WinAuth=0 ORDER BY Username"
            lDS = lAccess.GetDataSet(mConnection, lSelect, 0, False, Nothing, True, 0)

            'Daten übertragen
            For i = 0 To lDS.Tables(0).Rows.Count - 1
                cboUser.Properties.Items.Add(lDS.Tables(0).Rows(i).Item(0).ToString)
            Next i

            cboUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
            'Wenn nur noch ein Eintrag vorhanden ist wählen wir diesen
            If cboUser.Properties.Items.Count = 1 Then
                cboUser.SelectedIndex = 0
            End If
        Else
            cboUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        End If

        lWinUserManagement = New clsWindowsUserManagement()

        ' Always runs, whatever FillUsers is, so the Windows account name is ready for display
        ' when the Windows option is chosen.
        txtUserName.Text = lWinUserManagement.GetCurrentUserName
    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' Returns True only when the table has Windows logins and LoginWinUser accepts the current
    ''' account.
    ''' </summary>
    Private Function CheckWinLogin() As Boolean
        mUser = New clsDatabaseUser(mConnection, mUserTableName)

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' If the table has no Windows logins, no message is shown and the method falls through to
        ' return False.
        If mUser.HasWinLogins Then
            If mUser.LoginWinUser() Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return True
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Default
                clsMeldung.Zeige("Login nicht möglich: Windows Benutzer nicht in der Datenbank vorhanden", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

        mUser = Nothing
        Return False
    End Function

    ' Überprüft den Username und das Passwort und stellt eine Verbindung zur DB her
    Private Function CheckLogin() As Boolean
        Dim lUserName As String
        Dim lPassword As String
        Dim lError As clsDatabaseUser.eLoginError = clsDatabaseUser.eLoginError.LoginOk

        ' Reading Text covers both a selected and a typed name. Trimming means leading or trailing
        ' spaces in the password are ignored.
        lUserName = cboUser.Text.ToString.Trim
        lPassword = txtPass.Text.Trim

        mUser = New clsDatabaseUser(mConnection, mUserTableName)
        ' A False from LoadUser skips the login attempt and reports an unknown user at the end of
        ' the method.
        If mUser.LoadUser(lUserName) Then
            If mUser.LoginDBUser(lUserName, lPassword, lError) Then
                'alles ok, Logon mit aktuellem User, PW
                Return True
            End If

            ' GeneralError gets its own message. Any other code not listed below shows nothing,
            ' but the login still fails.
            If lError <> clsDatabaseUser.eLoginError.GeneralError Then
                Select Case lError
                    Case clsDatabaseUser.eLoginError.NoUser
                        clsMeldung.Zeige("Login nicht möglich: Unbekannter Benutzer", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case clsDatabaseUser.eLoginError.WrongPassword
                        clsMeldung.Zeige("Login nicht möglich: Falsches Passwort", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case clsDatabaseUser.eLoginError.AccountLocked
                        clsMeldung.Zeige("Login nicht möglich: Konto gesperrt", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case Else
                End Select
            Else
                clsMeldung.Zeige("Login nicht möglich: Allgemeiner Fehler", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            'LoginDBuser Error
            mUser = Nothing
            Return False
        End If

        'LoadUser fehlgeschlagen
        clsMeldung.Zeige("Login nicht möglich: Unbekannter Benutzer", mAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        mUser = Nothing

        Return False
    End Function

#End Region

#Region "DialogButtons"

    ''' <summary>
    ''' On failure the dialog stays open so the user can retry. Only success sets OK and closes it.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        'User prüfen und ansonsten das Passwort anfordern
        ' Wenn OK, Userobjekt der Ziel-DB holen! und den Dialog beenden

        If opt_WindowsAuth.Checked = True Then
            If CheckWinLogin() Then
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            End If
        Else
            If CheckLogin() Then
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            End If
        End If
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel

        Close()
    End Sub

#End Region

#Region "Eventprozeduren"

    Private Sub txtPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass.GotFocus
        ' Selecting the existing password on focus lets a retry overwrite it in one go.
        txtPass.SelectAll()
    End Sub

    Private Sub frmUserLogin_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        'wenn mfillusers true und wenn nur einen Eintrag dann Cursor in PW-Feld, sonst ins USERFeld
        If mFillUsers = True And cboUser.Properties.Items.Count = 1 Then
            txtPass.Focus()
        Else
            cboUser.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Switches the layout between the two modes. Windows mode shows the account name and hides the
    ''' user combo, and it clears the password so no stale entry is kept.
    ''' </summary>
    Private Sub opt_WindowsAuth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles opt_WindowsAuth.CheckedChanged
        ' Both inputs follow the database option, so they are disabled whenever Windows
        ' authentication is selected.
        cboUser.Enabled = opt_DatabaseAuth.Checked

        txtPass.Enabled = opt_DatabaseAuth.Checked

        If opt_WindowsAuth.Checked = True Then
            'UserName
            LayoutControlItemUserName.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

            'User
            LayoutControlItemUser.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

            'PassWord
            txtPass.Text = ""
            txtPass.Enabled = False

            lblBenutzername.Text = "Anmeldename"
        Else
            'UserName
            LayoutControlItemUserName.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

            'User
            LayoutControlItemUser.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

            'PassWord
            txtPass.Enabled = True

            lblBenutzername.Text = "Benutzer"
        End If
    End Sub

#End Region

End Class
End Namespace
