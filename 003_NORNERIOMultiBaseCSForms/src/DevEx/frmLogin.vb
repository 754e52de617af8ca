Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>
''' Klasse, die als als Login-Formular dient.
''' </summary>
''' <remarks>
''' Das Login-Formular stellt unterschiedliche Authentifizierungsmethoden dar:
'''     <para> Windows-Authentifizierung </para>
'''     <para> Datenbank-Authentifizierung </para>
''' </remarks>
Public Class frmLogin
    Private Const cRegistryName As String = "Forms.frmLogin"

    Private _App As BaseClasses.clsApplication = Nothing
    Private _DatasetUser As System.Data.DataSet = Nothing


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Stellt die Datensätze der Benutzer aus der DB 34U bereit.
    ''' </summary>
    ''' <returns>Dataset</returns>
    ''' <remarks>
    ''' Die Eigenschaft holt sich die Datensätze aus der DB34u und stellt diese bereit.
    ''' Um die Daten auszulesen, wird eine SQL-Anweisung auf die Tabelle tblUser gebildet
    ''' und über die Datenbankverbindung der Anwendung ausgeführt.
    ''' </remarks>
    Private ReadOnly Property DatasetUsers As System.Data.DataSet
        Get
            ' The user rows are read once per form instance and reused on every later switch to
            ' database sign-in. Users added while the dialog is open do not appear. _App must be
            ' assigned before the first read.
            If Me._DatasetUser Is Nothing Then 'Datensaetze alle holen
                Dim SQl As String = "SELECT UserName,Login FROM tblUser ORDER BY Login"
                Me._DatasetUser = Me._App.NetObjects.Access.GetDataSet(Me._App.Database.OLEDBConnection, SQl, Me._App.Database.CommandTimeOut, False, Me._App.Database.OLEDBTransaction, True, 0)
            End If
            Return Me._DatasetUser
        End Get
    End Property
    ''' <summary>
    ''' Gibt an, ob die Benutzerliste gefüllt werden soll.
    ''' </summary>
    ''' <remarks>
    ''' Holt sich die Information aus den ADMIN-Einstellungen und liefert diese zurück.
    ''' </remarks>
    Private ReadOnly Property IsFillUserCombo() As Boolean
        Get
            Return Not Me._App.Optionen.AdminSettings.IsNoShowUserList
        End Get
    End Property


    Public Property Application() As BaseClasses.clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            ' Assigning the application runs InitForm, which selects database sign-in. When the
            ' index changes, this fills the user list through _App, so _App must be set before
            ' InitForm runs.
            Me._App = Value
            Me.InitForm()
        End Set
    End Property
    Private ReadOnly Property UserNameValue() As String
        Get
            ' Which control holds the name depends on IsFillUserCombo: the list when it is filled,
            ' otherwise the text field.
            If cboUserName.Visible Then
                Return NZ(cboUserName.Value, "").ToString
            Else
                Return txtUserName.Value
            End If
        End Get
    End Property
    ''' <summary>
    ''' Ereignisprozedur, die ausgeführt wird, wenn das Formular geladen wird.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Enter in the other fields triggers the footer OK button.
        Me.AcceptButton = FormFooter.AcceptButton
        Me.CancelButton = FormFooter.CancelButton
    End Sub
    ''' <summary>
    ''' Initialisiert das Formular, wenn die Anwendung zugewiesen wird.
    ''' </summary>
    ''' <remarks>
    ''' Die Prozedur setzt das Icon des Formulars und wählt im Optionsfeld den Index 1 aus.
    ''' </remarks>
    Private Sub InitForm()
        Me.Icon = Me._App.NetObjects.RessourcenFiles.GetIcon(Standard.RessourcenFiles.eIcons16.Login)
        rgAuth.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' Blendet das Texteingabefeld aus und das Dropdownfeld ein.
    ''' </summary>
    Private Sub ShowDropdownInput()
        Me.cboUserName.Visible = True
        Me.txtUserName.Visible = False
    End Sub
    ''' <summary>
    ''' Blendet das Dropdownfeld aus und das Texteingabefeld ein.
    ''' </summary>
    Private Sub ShowTextInput(ByVal IsEditable As Boolean)
        Me.cboUserName.Visible = False
        Me.txtUserName.Visible = True
        Me.txtUserName.IsReadOnly = Not IsEditable
    End Sub
    ''' <summary>
    ''' Lädt bei WINDOWSAUTHENTIFIZIERUNG den aktuellen Windows-Anmeldenamen in das Feld Benutzername.
    ''' </summary>
    ''' <remarks>
    ''' Ist nur gültig für WINDOWSAUTHENTIFIZIERUNG
    ''' </remarks>
    Private Sub FillWindowsUser()
        Dim WindowsUserManagement As clsWindowsUserManagement = New clsWindowsUserManagement
        ShowTextInput(IsEditable:=False)
        txtUserName.Label = "Anmeldename"
        txtUserName.Value = WindowsUserManagement.GetCurrentUserName

    End Sub
    ''' <summary>
    ''' Befüllt bei DATENBANKAUTHENTIFIZIERUNG das Dropdown-Feld mit dem Login-Wert.
    ''' </summary>
    ''' <remarks>
    '''Es wird eine Liste mit Benutzername aufbereitet und in das Dropdown-Feld gefüllt.
    ''' </remarks>
    Private Sub FillDataBaseUsers()
        Dim Value As String
        Dim LastLoginName As String = ""
        Dim IsDataBaseAdmin As Boolean = False

        ' Layout is held while the list and text field swap visibility, and is redone once at the
        ' end.
        Me.SuspendLayout()
        If Me.IsFillUserCombo Then
            Me.ShowDropdownInput()
            ' This runs on every switch to database sign-in, so the old items must go or they
            ' would be added twice.
            cboUserName.Clear()
            ' "Admin" is used when no name has been saved yet.
            Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, Me.cRegistryName, "LastUserName", "Admin")
            For Each dtRow As System.Data.DataRow In Me.DatasetUsers.Tables(0).Rows
                Me.cboUserName.AddItem(NZ(dtRow("Login"), ""), NZ(dtRow("Login"), "").ToString)
                ' Comparison ignores case and surrounding blanks, and the spelling of the row is used.
                ' For example, a saved " ADMIN " matches the row "Admin" and is selected as
                ' "Admin".
                If NZ(dtRow("Login"), "").ToString.Trim.ToLower = Value.Trim.ToLower Then LastLoginName = NZ(dtRow("Login"), "").ToString
                If NZ(dtRow("Login"), "").ToString.Trim.ToLower = "admin" Then IsDataBaseAdmin = True
            Next
            ' "Admin" is always offered, even when tblUser has no such row, so the fallback below
            ' always names a list entry.
            If IsDataBaseAdmin = False Then Me.cboUserName.AddItem("Admin", "Admin")
            ' A saved name that matches no row falls back to "Admin".
            If LastLoginName = "" Then LastLoginName = "Admin"
            Me.cboUserName.IsReadOnly = True
            Me.cboUserName.Value = LastLoginName
        Else
            Me.ShowTextInput(IsEditable:=True)
            txtUserName.Label = "Benutzername"
            Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, Me.cRegistryName, "LastUserName", "Admin")
            txtUserName.Value = Value
        End If
        Me.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' Initialisiert das Login-Formular neu, abhängig vom ausgewählten Authentifizierungstyp.
    ''' </summary>
    ''' <param name="sender">Steuerelement, das die Prozedur auslöst.</param>
    ''' <remarks>
    '''Die Prozedur prüft, welcher Authentifizeriungstyp ausgewählt ist und initialisiert
    ''' das Formulare neu:
    ''' <list type="table">
    '''<listheader><term>rgAuth_SelectedIndexChanged</term><description>Beschreibung</description></listheader>
    ''' <item><term>Index=0</term><description>Die Benutzerdaten beziehen sich 
    ''' auf die Windows-Authentifizierung.</description></item>
    ''' <item><term>Index=1</term><description>Die Benutzerdaten beziehen sich auf 
    ''' die Datenbank-Authentifizierung.</description></item>
    ''' </list>
    ''' </remarks>
    Private Sub rgAuth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgAuth.SelectedIndexChanged
        ' Only index 1 means database sign-in; any other index, including none selected, is
        ' handled as Windows sign-in.
        Dim bIsDataBaseAuth As Boolean = (Me.rgAuth.SelectedIndex = 1)
        Me.pnlUserName.Enabled = bIsDataBaseAuth
        Me.txtPassword.Enabled = bIsDataBaseAuth
        If bIsDataBaseAuth Then
            cboUserName.Label = "Benutzername"
            FillDataBaseUsers()
            Me.txtPassword.Value = ""
            Me.txtPassword.FocusEditor()
        Else
            txtUserName.Label = "Anmeldename"
            FillWindowsUser()
            Me.txtPassword.Value = ""
            Me.FormFooter.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Ereignisprozedur, die aufgerufen wird, wenn der Benutzer eine Taste betätigt (drückt).
    ''' </summary>
    ''' <param name="sender">Objekt, das den "KeyDown"-Event auslöst.</param>
    ''' <param name="e">KeyEventArgs, welche Information über die gedrückte Taste enthalten.</param>
    ''' <remarks>
    ''' Wenn die Eingabetaste (Return) gedrückt wird, soll eine Aktion durchgeführt werden.
    ''' In diesem Fall wird die Behandlung der OK-Schaltfläche des FormFooter ausgeführt:  
    ''' <para></para>
    ''' <code>FormFooter_OKButtonClick()</code>
    ''' </remarks>
    Private Sub txtPassword_KeyDown(ByVal sender As Object,
                                    ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps Enter from also reaching the editor after the sign-in
            ' has been started here.
            e.Handled = True
            e.SuppressKeyPress = True
            Me.FormFooter_OKButtonClick()
        End If
    End Sub
    ''' <summary>
    ''' A password typed for one user is not sent for another user picked afterwards.
    ''' </summary>
    Private Sub cboUserName_ValueChanged(ByVal Sender As System.Object) Handles cboUserName.ValueChanged
        Me.txtPassword.Value = ""
    End Sub
    ''' <summary>
    ''' Ereignisprozedur: Behandelt das Klicken auf die OK-Schaltfläche im Formularfuß.
    ''' </summary>
    ''' <remarks>
    ''' Die Prozedur wird ausgeführt, wenn auf die OK-Schaltfläche im Formularfuß des 
    ''' Formulars geklickt wird. Je nach Authentifizierungstyp wird die Login-Funktion
    ''' der Klasse clsUser aufgerufen; schlägt die Anmeldung fehl, wird eine Meldung ausgegeben.
    ''' </remarks>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick


        Dim ErrMessage As String = ""

        If rgAuth.SelectedIndex = 0 Then
            Dim EnvironmentUser As clsWindowsUserManagement = New clsWindowsUserManagement
            ' Windows sign-in always uses the current Windows account, never the text shown in the
            ' name field.
            If Not Me._App.User.LoginWindowsUser(EnvironmentUser.GetCurrentUserName, ErrMessage, 0) Then
                MessageBox.Show(ErrMessage, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Else
            If Not Me._App.User.LoginDataBaseUser(Me.UserNameValue, Me.txtPassword.Value, ErrMessage) Then
                ' Clearing the password depends on the message text from LoginDataBaseUser
                ' containing "Passwort". If that wording changes, the password is no longer
                ' cleared.
                If ErrMessage.Contains("Passwort") Then
                    txtPassword.Value = ""
                    Me.txtPassword.Focus()
                End If
                MessageBox.Show(
                  ErrMessage, Me._App.Version.AppTitle,
                  MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Saves the login reported by the user object after a successful sign-in, not the
            ' typed text. Only database sign-in updates the saved name.
            Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, Me.cRegistryName, "LastUserName", Me._App.User.Login)
        End If
        ' Reached only after a successful sign-in; every failure exits earlier and leaves the
        ' dialog open.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Ereignisprozedur: Behandelt das Klicken auf die Abbrechen-Schaltfläche im Formularfuß.
    ''' </summary>
    ''' <remarks>
    ''' Die Prozedur wird ausgeführt, wenn auf die Abbrechen-Schaltfläche des FormFooter geklickt wird. 
    ''' Das Formular wird über Me.Close geschlossen.
    ''' </remarks>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub frmLogin_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Focus set in InitForm happens before the form is visible, so it is set again once the
        ' form is shown.
        If rgAuth.SelectedIndex = 1 Then
            Me.txtPassword.FocusEditor()
        End If
    End Sub
End Class
End Namespace
