' Provides a dialog that builds a database connection string for SQL Server, Oracle or PostgreSQL
' from input fields, and can also load an existing string back into those fields.
' SetConnectionString parses a string through clsUDLData, while GetConnectionString reassembles
' one from the fields through the same class and can encrypt it with the shared clsAccess
' instance. Changing the database type relabels, clears and refills the fields and the credentials
' list; the credentials handler then locks or unlocks the login fields. The footer button used to
' close the dialog sets _UseEncrypted, so callers should read ConnectionString only after the
' dialog has closed.
Namespace Components.Forms
Public Class frmConnectionString

#Region "Verschlüsselung / Geschäftslogik"

    ''' <summary>
    ''' Chooses whether ConnectionString returns the plain or the encrypted string. It starts False
    ''' and is set only by the OK and Cancel footer handlers.
    ''' </summary>
    Private _UseEncrypted As Boolean = False

    Private _IsOkEncryptedVisible As Boolean = False

    ''' <summary>
    ''' Shared helper used both to encrypt strings and to test connections; cmdCheckData_Click
    ''' replaces it with a fresh instance before each test.
    ''' </summary>
    Private _Acc As New clsAccess

    ''' <summary>
    ''' Showing the footer's cancel button makes a second confirm path available, because
    ''' FormFooter_CancelButtonClick closes with OK and encrypted output rather than cancelling.
    ''' </summary>
    Public Property IsOkEncryptedVisible As Boolean
        Get
            Return _IsOkEncryptedVisible
        End Get
        Set(value As Boolean)

            _IsOkEncryptedVisible = value

            If _IsOkEncryptedVisible Then
                FormFooter.CancelButtonVisible = True
            Else
                FormFooter.CancelButtonVisible = False
            End If

        End Set
    End Property

#End Region

#Region "Eingabefelder (Properties) "

    Public ReadOnly Property ConnectionString As String
        Get
            ' The result follows the last footer button pressed, or stays plain while no button
            ' has been pressed yet.
            Return GetConnectionString(_UseEncrypted)
        End Get
    End Property

#End Region

#Region "Dialog/Form"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Dim Eingabe = cboDataBaseType
        Eingabe.Clear()
        Eingabe.AddItem(CStr(BaseClasses.Enums.eDBMS.eSQLServer), "Microsoft SQL-Server Datenbank")
        Eingabe.AddItem(CStr(BaseClasses.Enums.eDBMS.eOracle), "Oracle Datenbank")
        Eingabe.AddItem(CStr(BaseClasses.Enums.eDBMS.ePostGreSQL), "PostgreSQL Datenbank")
        ' Setting 0 first makes the next assignment a change from the current value, so the type
        ' handler runs even when SQL Server was already selected.
        Eingabe.Value = 0
        Eingabe.Value = BaseClasses.Enums.eDBMS.eSQLServer

    End Sub

    ''' <summary>
    ''' Blank or whitespace input returns before any field is touched, so the form keeps its
    ''' defaults.
    ''' </summary>
    Public Sub SetConnectionString(ConnectionString As String)

        ' Existieren gar keine Inhalte, dann sollen die Daten leer angezeigt werden
        If ConnectionString.Trim = "" Then Return

        Dim UDL = New clsUDLData
        UDL.FromConnectionString(ConnectionString)

        Dim a() As String

        ' Getypte Datenbank setzen
        cboDataBaseType.Value = UDL.DBMS

        ' Datenbankbezogene Daten zuweisen
        Select Case UDL.DBMS
            Case BaseClasses.Enums.eDBMS.eSQLServer
                If UDL.IntegratedSecurity Then
                    ' Overrides the Windows default that the type handler has just set; for SQL
                    ' authentication the user and password are then filled in.
                    cboCredentials.Value = eCredentialsMode.WindowsAuthentifizierung
                Else
                    cboCredentials.Value = eCredentialsMode.SQLServerAuthentifizierung
                    txtUsername.Value = UDL.UserID
                    txtPassword.Value = UDL.Password
                End If
                txtDataSource.Value = UDL.DataSource              ' Server und Instanz
                txtInitialCatalog.Value = UDL.InitialCatalog      ' Datenbankname
            Case BaseClasses.Enums.eDBMS.eOracle
                ' Der Oracle Connection String TNSNAMES setzt sich zusammen aus
                ' [Datasource]/[Initial_Catalog]
                If UDL.DataSource.Contains("/") Then
                    ' Oracle keeps server and SID together in DataSource, as GetConnectionString
                    ' writes them. For example "dbhost/ORCL" gives server "dbhost" and SID "ORCL";
                    ' any further slash-separated parts are ignored.
                    a = UDL.DataSource.Split("/")
                    txtDataSource.Value = a(0).Trim
                    txtInitialCatalog.Value = a(1).Trim
                Else
                    txtDataSource.Value = UDL.DataSource.Trim
                End If
                txtUsername.Value = UDL.UserID
                txtPassword.Value = UDL.Password
            Case BaseClasses.Enums.eDBMS.ePostGreSQL
                txtUsername.Value = UDL.UserID
                txtPassword.Value = UDL.Password
                txtDataSource.Value = UDL.DataSource
                txtInitialCatalog.Value = UDL.InitialCatalog
        End Select

        ' Reads the string back from the newly filled fields, so both display boxes show what the
        ' dialog would now produce.
        Dim DataBaseConnectionString = Me.ConnectionString.Trim
        Dim DataBaseConnectionStringEncrypted = _Acc.ConnectionString_Encrypt(DataBaseConnectionString)

        txtConnectionString.Value = DataBaseConnectionString
        txtConnectionStringEncrypted.Value = DataBaseConnectionStringEncrypted

    End Sub

    ''' <summary>
    ''' Each branch sets the labels and which fields are editable, clears the server and database
    ''' fields, and rebuilds the credentials list. The SQL Server branch keeps user and password,
    ''' but selecting Windows authentication lets cboCredentials_ValueChanged lock them.
    ''' </summary>
    Private Sub cboDataBaseType_ValueChanged(ByVal Sender As Object) Handles cboDataBaseType.ValueChanged

        Select Case DBMS

            Case BaseClasses.Enums.eDBMS.eSQLServer
                txtDataSource.Label = "Server- und Instanzname"
                txtInitialCatalog.Label = "Datenbankname"
                txtUsername.Label = "Benutzername"
                txtPassword.Label = "Kennwort"
                cboCredentials.Label = "Zugangsdaten"

                txtDataSource.IsReadOnly = False
                txtInitialCatalog.IsReadOnly = False
                cboCredentials.IsReadOnly = False

                txtDataSource.Value = ""
                txtInitialCatalog.Value = ""

                ' Sicherheitsdaten immer als Auswahlliste
                With cboCredentials
                    .Clear()
                    .AddItem(CStr(eCredentialsMode.WindowsAuthentifizierung), "Windows Authentifizierung")
                    .AddItem(CStr(eCredentialsMode.SQLServerAuthentifizierung), "SQL-Server Authentifizierung")
                    ' Same 0-then-value step as in the constructor, so the credentials handler
                    ' sees a real change.
                    .Value = 0
                    .Value = eCredentialsMode.WindowsAuthentifizierung
                End With


            Case BaseClasses.Enums.eDBMS.eOracle
                txtDataSource.Label = "Servername"
                txtInitialCatalog.Label = "SID"
                txtUsername.Label = "Benutzername"
                txtPassword.Label = "Kennwort"
                cboCredentials.Label = "Zugangsdaten"

                txtDataSource.IsReadOnly = False
                txtInitialCatalog.IsReadOnly = False
                txtUsername.IsReadOnly = False
                txtPassword.IsReadOnly = False
                ' Oracle offers only user-ID login, so the single-entry credentials list is
                ' locked.
                cboCredentials.IsReadOnly = True

                txtDataSource.Value = ""
                txtInitialCatalog.Value = ""
                txtUsername.Value = ""
                txtPassword.Value = ""

                ' Sicherheitsdaten immer als Auswahlliste
                With cboCredentials
                    .Clear()
                    .AddItem(CStr(eCredentialsMode.SQLServerAuthentifizierung), "Benutzerkennung")
                    .Value = 0
                    .Value = eCredentialsMode.SQLServerAuthentifizierung
                End With

            Case BaseClasses.Enums.eDBMS.ePostGreSQL
                txtDataSource.Label = "Servername"
                txtInitialCatalog.Label = "Datenbank"
                txtUsername.Label = "Benutzername"
                txtPassword.Label = "Kennwort"
                cboCredentials.Label = "Zugangsdaten"

                txtDataSource.IsReadOnly = False
                txtInitialCatalog.IsReadOnly = False
                txtUsername.IsReadOnly = False
                txtPassword.IsReadOnly = False
                cboCredentials.IsReadOnly = True

                txtDataSource.Value = ""
                txtInitialCatalog.Value = ""
                txtUsername.Value = ""
                txtPassword.Value = ""

                ' Sicherheitsdaten immer als Auswahlliste
                With cboCredentials
                    .Clear()
                    .AddItem(CStr(eCredentialsMode.SQLServerAuthentifizierung), "Benutzerkennung")
                    .Value = 0
                    .Value = eCredentialsMode.SQLServerAuthentifizierung
                End With

        End Select

    End Sub

    ''' <summary>
    ''' Values are stored as combo keys through CStr; 0 is not a member, which the 0-then-value
    ''' steps depend on.
    ''' </summary>
    Private Enum eCredentialsMode
        WindowsAuthentifizierung = 1
        SQLServerAuthentifizierung = 2
    End Enum

    ''' <summary>
    ''' Converts the combo value straight to the enum, so an unexpected value reaches the Case Else
    ''' branch in GetConnectionString.
    ''' </summary>
    Private ReadOnly Property DBMS() As BaseClasses.Enums.eDBMS
        Get
            Return cboDataBaseType.Value
        End Get
    End Property

    Private ReadOnly Property CredentialsMode() As eCredentialsMode
        Get
            Return cboCredentials.Value
        End Get
    End Property

    ''' <summary>
    ''' Only SQL Server switches the login fields; for Oracle and PostgreSQL they stay as the type
    ''' handler left them.
    ''' </summary>
    Private Sub cboCredentials_ValueChanged(ByVal Sender As Object) Handles cboCredentials.ValueChanged

        Select Case DBMS

            Case BaseClasses.Enums.eDBMS.eSQLServer

                Select Case CredentialsMode
                    Case eCredentialsMode.SQLServerAuthentifizierung
                        txtPassword.IsReadOnly = False
                        txtUsername.IsReadOnly = False
                    Case eCredentialsMode.WindowsAuthentifizierung
                        txtPassword.IsReadOnly = True
                        txtUsername.IsReadOnly = True
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Returns "" whenever a required field is blank, so an empty result means incomplete input
    ''' rather than an error. All three systems need server and database; Oracle and PostgreSQL
    ''' always need user and password, and SQL Server needs them only for SQL authentication.
    ''' </summary>
    Private Function GetConnectionString(IsEncrypted As Boolean) As String

        Dim UDL = New clsUDLData
        Dim Result As String = ""

        If txtDataSource.Value.Trim = "" Then Return ""
        If txtInitialCatalog.Value.Trim = "" Then Return ""

        Select Case DBMS

            Case BaseClasses.Enums.eDBMS.eOracle

                If txtUsername.Value.Trim = "" Then Return ""
                If txtPassword.Value.Trim = "" Then Return ""

                With UDL
                    .DBMS = BaseClasses.Enums.eDBMS.eOracle
                    .ProviderName = "OraOLEDB.Oracle.1"
                    ' Oracle gets no InitialCatalog; server and SID are joined, for example
                    ' "dbhost" and "ORCL" become "dbhost/ORCL", which SetConnectionString splits
                    ' again.
                    .DataSource = txtDataSource.Value.Trim & "/" & txtInitialCatalog.Value.Trim
                    .UserID = txtUsername.Value.Trim
                    .Password = txtPassword.Value.Trim
                End With
                Result = UDL.ConnectionString(False)

            Case BaseClasses.Enums.eDBMS.ePostGreSQL

                If txtUsername.Value.Trim = "" Then Return ""
                If txtPassword.Value.Trim = "" Then Return ""

                With UDL
                    .DBMS = BaseClasses.Enums.eDBMS.ePostGreSQL
                    .ProviderName = "NPGSQL"
                    .DataSource = txtDataSource.Value.Trim
                    .InitialCatalog = txtInitialCatalog.Value.Trim
                    .UserID = txtUsername.Value.Trim
                    .Password = txtPassword.Value.Trim
                End With
                Result = UDL.ConnectionString(False)

            Case BaseClasses.Enums.eDBMS.eSQLServer
                With UDL
                    .DBMS = BaseClasses.Enums.eDBMS.eSQLServer
                    .ProviderName = "SQLOLEDB.1"
                    .DataSource = txtDataSource.Value.Trim          ' Server und Instanz
                    .InitialCatalog = txtInitialCatalog.Value.Trim  ' Datenbankname

                    Select Case CredentialsMode
                        Case eCredentialsMode.SQLServerAuthentifizierung
                            If txtUsername.Value.Trim = "" Then Return ""
                            If txtPassword.Value.Trim = "" Then Return ""

                            .IntegratedSecurity = False
                            .UserID = txtUsername.Value.Trim
                            .Password = txtPassword.Value.Trim
                        Case eCredentialsMode.WindowsAuthentifizierung
                            ' With Windows authentication no user or password is set, so blank
                            ' login fields do not block the result.
                            .IntegratedSecurity = True
                    End Select

                End With
                Result = UDL.ConnectionString(False)

            Case Else
                ' Reached when the type combo holds none of the three supported values.
                Return ""

        End Select

        ' Only a non-empty assembled string reaches this point, because every incomplete case has
        ' already returned "".
        If IsEncrypted Then
            Result = _Acc.ConnectionString_Encrypt(Result)
        End If

        Return Result

    End Function

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        ' The apply button is the dialog's cancel path: it leaves _UseEncrypted unchanged and
        ' reports Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        _UseEncrypted = False
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closes with OK like the OK button, but sets ConnectionString to return the encrypted
        ' form.
        _UseEncrypted = True
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCheckData_Click(sender As Object, e As EventArgs) Handles cmdCheckData.Click

        Dim CS = ConnectionString
        If CS.Trim = "" Then
            MessageBox.Show("Es wurden keine gültigen Verbindungsinformationen eingegeben.", "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The wait cursor is set and DoEvents lets it appear before the blocking connection
        ' attempt; both the success path and the Catch block restore it.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        _Acc = New clsAccess
        Try
            ' A Nothing result is treated as a failed connection, while exceptions are reported
            ' with their message in the Catch block below.
            Dim Acc = _Acc.ConnectDataBase_ConnectionString(CS, False)
            UseWaitCursor = False
            Cursor = Cursors.Default
            Application.DoEvents()

            If IsNothing(Acc) Then
                MessageBox.Show("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Das Testen der Verbindung war erfolgreich.", "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default
            Application.DoEvents()

            MessageBox.Show("Es wurden keine gültigen Verbindungsinformationen eingegeben:" & vbNewLine & vbNewLine & ex.Message, "Verbindungsdaten prüfen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub cmdGetConnectionString_Click(sender As Object, e As EventArgs) Handles cmdGetConnectionString.Click

        ' Follows _UseEncrypted like the ConnectionString property, then shows that value together
        ' with its encrypted form in the two display boxes.
        Dim cs = Me.ConnectionString.Trim
        Dim csCrypt = _Acc.ConnectionString_Encrypt(cs)
        txtConnectionString.Value = cs
        txtConnectionStringEncrypted.Value = csCrypt

    End Sub

#End Region


End Class
End Namespace
