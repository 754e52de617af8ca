' Lets the user set up a database connection, either to a SQL Server database or to a local SQLite
' file, chosen with the rgpTyp radio group. The public properties read and write the editor
' controls directly. The SQL Server properties return empty text or False while SQLite is
' selected, so Values and CheckConnection only see the active mode. Server names come from a
' network enumeration that starts when the search placeholder is picked. Database names are loaded
' through SMO only when _RefreshDataBases marks the list as stale. CheckConnection checks the
' current settings and creates a missing SQLite file and its init table on the way.
Option Strict On
Option Explicit On

Imports NORNERIO.Standard.ReturnValue
Imports NORNERIO.Standard.Types
Imports DevExpress.XtraEditors

Imports DataBaseConnectionProperties = NORNERIO.Standard.Types.DataBaseConnectionProperties

Namespace DevEx
Public Class DataBaseConnectionDialog
    ''' <summary>
    ''' Placeholder entry in cboServer; selecting it starts the server search, and cMsg replaces it
    ''' in the list while the search runs.
    ''' </summary>
    Private Const cSuche As String = "<SQL-Server suchen>"
    Private Const cMsg As String = "<SQL-Server werden gesucht... Bitte warten...>"
    ''' <summary>
    ''' Index positions in rgpTyp: 0 is SQL Server, 1 is the SQLite file.
    ''' </summary>
    Private Const cTypStandard As Int32 = 0
    Private Const cTypSQLite As Int32 = 1
    ''' <summary>
    ''' Index positions in cboAuth, matching the order in which the constructor adds the two
    ''' entries.
    ''' </summary>
    Private Const cAuthWindows As Int32 = 0
    Private Const cAuthSQLServer As Int32 = 1
    ''' <summary>
    ''' True while the cboDataBases list may not belong to the current server; set at construction
    ''' and on every server change, cleared only after GetDataBases lists the databases without
    ''' error.
    ''' </summary>
    Private _RefreshDataBases As Boolean = False
    Private _SQLiteInitTableName As String = ""

    Public Property SQLiteFile() As String
        Get
            ' Yields the file path only in SQLite mode, so a path typed earlier is ignored once
            ' SQL Server is selected again.
            If rgpTyp.SelectedIndex = 0 Then
                Return ""
            Else
                Return txtSQLiteDatei.Text.ToString
            End If
        End Get
        Set(ByVal value As String)
            txtSQLiteDatei.Text = value
        End Set
    End Property
    Public Property SQLiteInitTableName() As String
        Get
            Return _SQLiteInitTableName
        End Get
        Set(ByVal value As String)
            ' Stored trimmed so that a name of only blanks counts as empty in CheckConnection and
            ' creates no table.
            _SQLiteInitTableName = value.Trim
        End Set
    End Property
    Public Property AllowSQLiteDatabase() As Boolean
        Get
            ' Item 1 of rgpTyp is the SQLite choice; its Enabled flag is the stored state of this
            ' property.
            Return rgpTyp.Properties.Items(1).Enabled
        End Get
        Set(ByVal value As Boolean)
            rgpTyp.Properties.Items(1).Enabled = value
            itemSQLiteDatei.Enabled = value
            If value = False Then
                ' Forcing index 0 raises rgpTyp_SelectedIndexChanged, which disables the SQLite
                ' field and enables the server fields again.
                rgpTyp.SelectedIndex = 0
            End If
        End Set
    End Property

    Public Property ServerName() As String
        Get
            ' This and the following SQL Server getters return empty text or False in SQLite mode,
            ' so CheckConnection and Values get no leftover server settings.
            If rgpTyp.SelectedIndex = 0 Then
                Return cboServer.Text.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            cboServer.Text = value
        End Set
    End Property
    Public Property InitialCatalog() As String
        Get
            If rgpTyp.SelectedIndex = 0 Then
                Return cboDataBases.Text.ToString()
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            cboDataBases.Text = value
        End Set
    End Property
    Public Property IntegratedSecurity() As Boolean
        Get
            If rgpTyp.SelectedIndex = 0 Then
                ' True only for the Windows entry at index 0; any other index, including no
                ' selection, reads as SQL Server authentication.
                Return cboAuth.SelectedIndex = cAuthWindows
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Changing the index raises cboAuth_SelectedIndexChanged, which switches the user
                ' name, password and save fields on or off.
                cboAuth.SelectedIndex = cAuthWindows
            Else
                cboAuth.SelectedIndex = cAuthSQLServer
            End If
        End Set
    End Property
    Public Property UserID() As String
        Get
            If rgpTyp.SelectedIndex = 0 Then
                Return txtUserName.Text.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            txtUserName.Text = value
        End Set
    End Property

    Public Property Password() As String
        Get
            If rgpTyp.SelectedIndex = 0 Then
                Return txtPassword.Text
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            txtPassword.Text = value
        End Set
    End Property

    Public Property SavePassword() As Boolean
        Get
            If rgpTyp.SelectedIndex = 0 Then
                Return chkSavePassword.Checked
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            chkSavePassword.Checked = value
        End Set
    End Property

    Public Property Values() As DataBaseConnectionProperties
        Get
            ' Carries only the SQL Server fields; the SQLite path is read separately through
            ' SQLiteFile.
            Dim d As DataBaseConnectionProperties = New DataBaseConnectionProperties

            With d
                .InitialCatalog = InitialCatalog
                .IntegratedSecurity = IntegratedSecurity
                .Password = Password
                .SavePassword = SavePassword
                .ServerName = ServerName
                .UserID = UserID
            End With
            Return d
        End Get
        Set(ByVal value As DataBaseConnectionProperties)
            ' ServerName is set before InitialCatalog because changing the server text raises
            ' cboServer_TextChanged, which clears the database box; the other order would lose the
            ' catalog.
            ServerName = value.ServerName
            InitialCatalog = value.InitialCatalog
            IntegratedSecurity = value.IntegratedSecurity
            Password = value.Password
            SavePassword = value.SavePassword
            UserID = value.UserID
            ' SQLite mode is kept only when SQLiteFile yields an existing file and the SQLite
            ' choice is allowed; otherwise the dialog falls back to SQL Server mode.
            If System.IO.File.Exists(SQLiteFile) And AllowSQLiteDatabase Then

                rgpTyp.SelectedIndex = 1
            Else
                rgpTyp.SelectedIndex = 0
            End If
        End Set
    End Property

    Private Sub cboServer_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboServer.SelectedIndexChanged
        If cboServer.SelectedItem Is Nothing Then
            Exit Sub
        End If

        ' Setting SelectedItem to cMsg inside GetInstances raises this handler again, but cMsg
        ' differs from cSuche, so the search does not start a second time.
        If cboServer.SelectedItem.ToString() = cSuche Then
            GetInstances()
            cboDataBases.Properties.Items.Clear()
            cboDataBases.Text = ""
            _RefreshDataBases = True
        End If
    End Sub
    Private Sub cboDataBases_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cboDataBases.QueryPopUp
        ' Loads the databases lazily when the drop-down opens, so no server is contacted until a
        ' list is actually needed.
        If _RefreshDataBases = True Then
            GetDataBases()
        End If
    End Sub
    Private Sub cboServer_TextChanged(sender As Object, e As EventArgs) Handles cboServer.TextChanged
        ' Any edit to the server name makes the listed databases and the chosen catalog invalid,
        ' so both are cleared and the next popup reloads them.
        cboDataBases.Properties.Items.Clear()
        cboDataBases.Text = ""
        _RefreshDataBases = True
    End Sub

    Private Sub cboAuth_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboAuth.SelectedIndexChanged
        ' User name, password and save password are only meaningful for SQL Server authentication
        ' at index 1.
        Dim enab As Boolean = cboAuth.SelectedIndex = 1
        itemBenutzer.Enabled = enab
        itemKennwort.Enabled = enab
        itemKennwortSpeichern.Enabled = enab
    End Sub

    Private Sub cmdDataBaseTest_Click(sender As Object, e As System.EventArgs) Handles cmdDataBaseTest.Click
        CheckConnection(True)
    End Sub

    Private Sub cboDataBases_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboDataBases.ButtonClick
        ' The Redo button reloads the database list whatever the state of _RefreshDataBases.
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Redo Then
            GetDataBases()
        End If
    End Sub

    Private Sub rgpTyp_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles rgpTyp.SelectedIndexChanged
        ' The SQLite mode disables every server-related field, and the SQL Server mode enables
        ' them again.
        If rgpTyp.SelectedIndex = 1 Then
            'SQLite-Datei
            itemSQLiteDatei.Enabled = True
            itemAuth.Enabled = False
            itemServer.Enabled = False
            itemKennwort.Enabled = False
            itemBenutzer.Enabled = False
            itemDatenbank.Enabled = False

        Else
            'SQL Server
            itemSQLiteDatei.Enabled = False
            itemAuth.Enabled = True
            itemServer.Enabled = True
            itemKennwort.Enabled = True
            itemBenutzer.Enabled = True
            itemDatenbank.Enabled = True

        End If
    End Sub

    Private Sub txtSQLiteDatei_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtSQLiteDatei.ButtonClick
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String
        With fd
            .Filter = "MultiBaseCS-Austauschdatei (*.mbs)|*.mbs|SQLite-Datenbank (*.sqlite;*.db)|*.sqlite;*.db"

            .FilterIndex = 1
            .Title = "SQLite-Datenbank öffnen"
            .CheckPathExists = True
            ' A file that does not exist yet may be chosen; CheckConnection creates it when it
            ' runs.
            .CheckFileExists = False
            .RestoreDirectory = True
            .DefaultExt = "*.mbs"
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            strFileName = .FileName
            ' Cancelling or an empty file name leaves the current text unchanged.
            If strFileName = "" Then Exit Sub
        End With
        txtSQLiteDatei.Text = strFileName
    End Sub
    ''' <summary>
    ''' Returns True only when a connection could be opened. ShowMessage defaults to False, so
    ''' callers can check silently; the test button passes True to get feedback.
    ''' </summary>
    Public Function CheckConnection(Optional ShowMessage As Boolean = False) As Boolean
        Try
            If rgpTyp.SelectedIndex = 0 Then
                ' A database must be either selected or typed; with both empty, no connection is
                ' tried.
                If (cboDataBases.SelectedItem Is Nothing) And cboDataBases.Text.ToString = "" Then
                    If ShowMessage = True Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Datenbank angegeben", "Bitte geben Sie eine Datenbank an, mit der Sie sich verbinden möchten.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End If
                    Return False
                End If
                Dim conS As New Microsoft.Data.SqlClient.SqlConnectionStringBuilder()
                With conS
                    ' The values come from the mode-aware properties, so they are the ones shown
                    ' in the SQL Server fields.
                    .DataSource = ServerName
                    .InitialCatalog = InitialCatalog
                    .IntegratedSecurity = IntegratedSecurity
                    .UserID = UserID
                    .Password = Password
                    .Encrypt = Microsoft.Data.SqlClient.SqlConnectionEncryptOption.Optional
                End With

                Using Connection As New Microsoft.Data.SqlClient.SqlConnection(conS.ConnectionString)
                    ' Open throws when the server cannot be reached or the login fails; that case
                    ' ends up in the Catch block and returns False.
                    Connection.Open()
                    If Connection.State = ConnectionState.Open Then
                        If ShowMessage = True Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Verbindung erfolgreich getestet", "Das Testen der Verbindung war erfolgreich.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                        Return True
                    Else
                        If ShowMessage = True Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Verbindung fehlgeschlagen", "Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        End If
                        Return False
                    End If
                End Using
            Else
                ' A missing SQLite file is created empty first, so a new file name picked in the
                ' file dialog becomes a usable database.
                If Not System.IO.File.Exists(txtSQLiteDatei.Text.Trim) Then
                    System.Data.SQLite.SQLiteConnection.CreateFile(txtSQLiteDatei.Text.Trim)
                End If
                If Not System.IO.File.Exists(txtSQLiteDatei.Text.Trim) Then
                    If ShowMessage = True Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank konnte nicht erstellt werden", "Datenbank ist nicht vorhanden und konnte nicht erstellt werden.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End If
                    Return False
                End If
                Using Connection As New System.Data.SQLite.SQLiteConnection("Data Source=" & txtSQLiteDatei.Text.Trim)
                    Connection.Open()
                    Dim TableExists As Integer
                    ' Counts the entries in sqlite_master with this table name; the result is 0
                    ' when no such table exists.
                    Using cmd As New System.Data.SQLite.SQLiteCommand("SELECT COUNT(*) FROM sqlite_master WHERE type='table' AND name=@TableName", Connection)
                        cmd.Parameters.AddWithValue("@TableName", _SQLiteInitTableName)
                        TableExists = CInt(cmd.ExecuteScalar())
                    End Using
                    ' The table is created only when a name was set and no table of that name
                    ' exists yet, so repeated checks never try to create it twice.
                    If _SQLiteInitTableName <> "" AndAlso TableExists = 0 Then
                        ' Only names of letters, digits and underscores are put into the CREATE
                        ' statement; for example "Settings" gets a table with one ID INTEGER
                        ' column, while "my-table" is skipped and the check still succeeds.
                        If System.Text.RegularExpressions.Regex.IsMatch(_SQLiteInitTableName, "^[A-Za-z0-9_]+$") Then
                            Using cmd As New System.Data.SQLite.SQLiteCommand("CREATE TABLE " & _SQLiteInitTableName & " (ID INTEGER);", Connection)
                                cmd.ExecuteNonQuery()
                            End Using
                        End If
                    End If
                    If Connection.State = ConnectionState.Open Then
                        If ShowMessage = True Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Verbindung erfolgreich getestet", "Das Testen der Verbindung war erfolgreich.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                        Return True
                    Else
                        If ShowMessage = True Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Verbindung fehlgeschlagen", "Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        End If
                        Return False
                    End If
                End Using
            End If
        Catch ex As Exception
            ' Every failure, including file creation and SQL errors, returns False; the message is
            ' shown only when ShowMessage is True.
            If ShowMessage = True Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Fehler bei der Datenbankverbindung", ex.Message, "Datenbankverbindungsfehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            Return False
        End Try
    End Function
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()
        ' Sets the height of the test button row from the row height for the current font.
        clsLayoutZeilen.SetItemHeight(itemTest, clsLayoutZeilen.Zeilenhoehe(Me.Font))
    End Sub
    Private Sub GetInstances()
        ' The wait cursor is set before the enumeration, which blocks the UI thread until every
        ' answer has arrived.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        If cboServer.SelectedItem.ToString() = cSuche Then
            cboServer.Properties.Items.Clear()
            Dim itm As Object = cMsg
            cboServer.Properties.Items.Add(itm)
            cboServer.SelectedItem = itm
        End If
        ' Lets the list show cMsg and the wait cursor before the blocking enumeration starts.
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        Dim SqlEnumerator As Microsoft.Data.Sql.SqlDataSourceEnumerator = Microsoft.Data.Sql.SqlDataSourceEnumerator.Instance
        Dim dt As DataTable
        dt = SqlEnumerator.GetDataSources()
        ' Replaces the placeholder entries with the servers found, so cSuche is no longer in the
        ' list after a search.
        cboServer.Properties.Items.Clear()
        Dim ServerName As String
        For Each dr As DataRow In dt.Rows
            ServerName = dr("ServerName").ToString
            If dr("InstanceName").ToString <> "" Then
                ' A named instance is written as server and instance joined by a backslash, e.g.
                ' "SRV01" and "SQLEXPRESS" give "SRV01\SQLEXPRESS"; a default instance keeps the
                ' bare server name.
                ServerName = ServerName & "\" & dr("InstanceName").ToString
            End If
            cboServer.Properties.Items.Add(ServerName)
        Next
        Cursor.Current = Cursors.Default
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GetDataBases()
        ' Needs either a selected entry or typed server text, and connects to the text shown in
        ' the box.
        If (cboServer.SelectedItem IsNot Nothing) Or cboServer.Text.ToString <> "" Then
            cboDataBases.Properties.Items.Clear()
            ' Without SQL Server authentication the connection context keeps its own default login
            ' settings.
            Dim s As Microsoft.SqlServer.Management.Smo.Server = New Microsoft.SqlServer.Management.Smo.Server(cboServer.Text.ToString)
            ' With SQL Server authentication the databases are listed with the chosen login.
            If cboAuth.SelectedIndex = cAuthSQLServer Then
                s.ConnectionContext.LoginSecure = False
                s.ConnectionContext.Login = txtUserName.Text
                s.ConnectionContext.Password = txtPassword.Text
            End If
            Dim db As Microsoft.SqlServer.Management.Smo.Database
            Dim DBName As String

            Try
                For Each db In s.Databases
                    ' Databases the login cannot access are left out of the list.
                    If db.IsAccessible = True Then
                        DBName = db.ToString
                        ' ToString gives the name in square brackets, e.g. "[master]", and the
                        ' brackets are removed to get "master".
                        If Strings.Left(DBName, 1) = "[" Then DBName = DBName.Remove(0, 1)
                        If Strings.Right(DBName, 1) = "]" Then DBName = Strings.Left(DBName, DBName.Length - 1)
                        cboDataBases.Properties.Items.Add(DBName)
                    End If
                Next
                _RefreshDataBases = False
            Catch ex As Exception
                clsTaskDialog.ZeigeMeldung(Nothing, "Datenbanken konnten nicht ermittelt werden", ex.Message, "Fehler beim Ermitteln der Datenbanken...", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                ' The flag stays True after an error, so the next popup tries to load the list
                ' again.
                Exit Sub
            End Try
            Try
                If cboDataBases.Properties.Items.Count > 0 Then
                    ' Selecting the first database fills in a catalog right away, so a test can
                    ' follow without choosing one.
                    cboDataBases.SelectedIndex = 0
                End If
            Catch ex As Exception
                clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank konnte nicht ausgewählt werden", ex.Message, "Fehler aufgetreten...", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        cboServer.Properties.Items.Add(cSuche)
        With cboAuth.Properties.Items
            .Add("Windows-Authentifizierung")
            .Add("SQL Server-Authentifizierung")
        End With
        ' Windows authentication is the default, and selecting it disables the user name and
        ' password fields through cboAuth_SelectedIndexChanged.
        cboAuth.SelectedIndex = cAuthWindows
        ' No databases have been loaded yet, so the first popup of cboDataBases fetches them.
        _RefreshDataBases = True
    End Sub
End Class
End Namespace
