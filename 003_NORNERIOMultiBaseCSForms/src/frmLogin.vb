' Login dialog that signs in either the current Windows account or a database user listed in
' tblUser, and closes with DialogResult OK on success or Cancel. Setting Application stores the
' application object and runs InitForm, which checks the database option; when that changes the
' check state, the CheckedChanged handler fills the user field as a drop-down list or as a plain
' text box. The user list is queried once and then cached. The last successful database login is
' kept in the registry and preselected next time. Application must be set before the user acts,
' because the handlers read _App.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Public Class frmLogin
    ''' <summary>
    ''' Form key under which LastUserName is read and saved in the registry.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmLogin"

#Region "Eigene Objekte, Variablen, Properties"
    Private _App As clsApplication = Nothing
    Private _DatasetUser As DataSet = Nothing

    ''' <summary>
    ''' Queries only on first access and reuses the cached DataSet afterwards. It needs _App set and
    ''' reads only Tables(0).
    ''' </summary>
    Private ReadOnly Property DatasetUsers As DataSet
        Get
            If _DatasetUser Is Nothing Then
                Dim strSQL As String

                strSQL = "SELECT UserName,Login FROM tblUser ORDER BY Login"
                _DatasetUser = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
            End If
            Return _DatasetUser
        End Get
    End Property

    ''' <summary>
    ''' True unless the admin settings hide the user list, in which case the name is typed instead
    ''' of chosen.
    ''' </summary>
    Private ReadOnly Property IsFillUserCombo() As Boolean
        Get
            If _App.Optionen.AdminSettings.IsNoShowUserList Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' InitForm runs right away and dereferences _App, so assigning Nothing would fail
            ' there.
            _App = Value
            InitForm()
        End Set
    End Property

#End Region

#Region "Eigene Prozeduren"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub InitForm()
        Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.StopProgram)
        ' The CheckedChanged handler only runs if this actually changes the check state.
        optDataBase.Checked = True
    End Sub

    Private Sub FillWindowsUser()
        Dim WindowsUser As New clsWindowsUserManagement

        With cboUserName
            .Clear()
            .Type = Eingabe.eType.Textbox
            .Value = WindowsUser.GetCurrentUserName
        End With
    End Sub

    Private Sub FillDataBaseUsers()
        Dim LastUser As String
        Dim LastUserFound As String = ""
        Dim IsAdminInList As Boolean = False

        ' Layout is suspended while the combo is cleared and refilled, and resumed at the end of
        ' the method.
        SuspendLayout()

        cboUserName.Clear()
        If IsFillUserCombo Then
            LastUser = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastUserName", "Admin")

            For Each Row As DataRow In DatasetUsers.Tables(0).Rows
                With Row
                    ' Each entry uses the Login for both its text and its value, so the value
                    ' later passed to LoginDataBaseUser is a Login.
                    cboUserName.AddItem(NZ(.Item("Login"), ""), CType(NZ(.Item("Login"), ""), String), "", Nothing)
                    ' The match ignores case and surrounding blanks. LastUserFound takes the
                    ' spelling of the row, so it names a list entry.
                    If NZ(.Item("Login"), "").ToString.Trim.ToLower = LastUser.Trim.ToLower Then
                        LastUserFound = NZ(.Item("Login"), "").ToString
                    End If
                    ' Compares with lowercase "admin", so "ADMIN " also counts as present.
                    If NZ(.Item("Login"), "").ToString.Trim.ToLower = "Admin".ToLower Then
                        IsAdminInList = True
                    End If
                End With
            Next

            ' Admin is added when the table lacks it, so the list always holds at least one entry,
            ' even for an empty table.
            If IsAdminInList = False Then
                cboUserName.AddItem("Admin", "Admin", "", Nothing)
            End If

            ' For example, a stored name that no longer matches any row falls back to Admin.
            If LastUserFound = "" Then
                LastUserFound = "Admin"
            End If

            cboUserName.Type = Eingabe.eType.DropDownList
            cboUserName.Value = LastUserFound

            txtPassword.Value = ""
            txtPassword.Focus()
        Else
            ' When the list is hidden, the last name is only prefilled in a text box and is not
            ' checked against the table.
            LastUser = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastUserName", "Admin")

            cboUserName.Type = Eingabe.eType.Textbox
            cboUserName.Value = LastUser
            cboUserName.Focus()
        End If

        ResumeLayout(True)
    End Sub
#End Region

#Region " Eigene Ereignisbehandlungen"
    Private Sub optDataBase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDataBase.CheckedChanged
        ' Fires on both checking and unchecking, so it also handles the switch to Windows login,
        ' where both fields are disabled.
        cboUserName.Enabled = optDataBase.Checked
        txtPassword.Enabled = optDataBase.Checked

        If optWindows.Checked Then
            cboUserName.Label = "Anmeldename"

            FillWindowsUser()
            txtPassword.Text = ""
            FormFooter.Focus()
        Else
            cboUserName.Label = "Benutzername"

            FillDataBaseUsers()
        End If
    End Sub

    Private Sub cboUserName_ValueChanged(ByVal Sender As Object) Handles cboUserName.ValueChanged
        ' Also fires when FillDataBaseUsers sets the value, so a stale password never stays with a
        ' different user.
        txtPassword.Value = ""
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim WindowsUser As clsWindowsUserManagement
        Dim strError As String = ""

        If optWindows.Checked Then
            WindowsUser = New clsWindowsUserManagement
            If Not _App.User.LoginWindowsUser(WindowsUser.GetCurrentUserName, strError, 0) Then
                MessageBox.Show(strError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
        Else
            If Not _App.User.LoginDataBaseUser(cboUserName.Value, txtPassword.Value, strError) Then
                ' An error text containing "Passwort" moves the focus to the password field,
                ' selected for retyping.
                If strError.Contains("Passwort") Then
                    txtPassword.Focus()
                    txtPassword.SelectAll()
                End If
                MessageBox.Show(strError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' Only database logins are remembered, and it stores the Login reported by _App.User
            ' rather than the typed text.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastUserName", _App.User.Login)
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub txtPassword_ControlKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter in the password field takes the same path as the OK button.
                FormFooter_OKButtonClick()
        End Select
    End Sub

    Private Sub frmLogin_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Focuses the field that still needs input.
        If cboUserName.Type = Eingabe.eType.DropDownList Then
            txtPassword.Focus()
        Else
            cboUserName.Focus()
        End If
    End Sub
#End Region

End Class
