' Lets the user describe a database connection, either to a SQL Server instance (server, database,
' authentication, credentials) or to a SQL Server Compact .sdf file, and then test it. The public
' properties read and write the dialog's controls directly. Server-side getters return empty or
' False while the Compact option is selected, and SDFFile returns empty while the server option is
' selected. The server list is filled only when the user picks the search entry. The database list
' is fetched through SMO when the database combo is clicked while _RefreshDataBases is set, and
' that flag is raised whenever the server text changes. CheckConnection proves the settings by
' opening a real connection, and for Compact it first creates a missing file and initial table.
Imports System.Data.SqlClient

Imports System.IO
Imports System.Data



Imports System.ComponentModel
Imports Microsoft.SqlServer.Management.Smo
 

Public Class DataBaseConnectionDialog
    ''' <summary>
    ''' The constructor seeds the server list with cSuche, and choosing that entry starts the server
    ''' search; cMsg is shown in the list while the search blocks.
    ''' </summary>
    Const cSuche As String = "<SQL-Server suchen>"
    Const cMsg As String = "<SQL-Server werden gesucht... Bitte warten...>"


#Region "Property"

#Region "SDF"


    ''' <summary>
    ''' Reads empty whenever the server option is selected, so callers can tell which mode is active
    ''' from which properties are non-empty.
    ''' </summary>
    Public Property SDFFile() As String
        Get
            If optSQLServerSTD.Checked = True Then
                Return ""
            Else
                Return txtSDFDatabase.Text.ToString
            End If
        End Get
        Set(ByVal value As String)
            txtSDFDatabase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Name of a table that CheckConnection creates in a new or existing Compact file when absent;
    ''' an empty name skips creation.
    ''' </summary>
    Dim _SDFInitTableName As String = ""
    Public Property SDFInitTableName() As String
        Get
            Return _SDFInitTableName
        End Get
        Set(ByVal value As String)
            ' The value must not be Nothing, since Trim is called on it.
            _SDFInitTableName = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' The Enabled state of the Compact option button doubles as the stored flag; turning it off
    ''' also selects the server option so the server getters stop returning empty.
    ''' </summary>
    Public Property AllowSDFDatabase() As Boolean
        Get
            Return optSQLServerCE.Enabled
        End Get
        Set(ByVal value As Boolean)
            optSQLServerCE.Enabled = value
            Label1.Enabled = value
            txtSDFDatabase.Enabled = value
            btnSelectFile.Enabled = value
            If optSQLServerCE.Enabled = False Then
                optSQLServerSTD.Checked = True
            End If
        End Set
    End Property

#End Region
    ''' <summary>
    ''' DataSource
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ServerName() As String
        Get
            If optSQLServerSTD.Checked = True Then
                ' Returns whatever is typed or selected, including the search entry text if it is
                ' still selected.
                Return cboServer.Text.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            cboServer.Text = value
        End Set
    End Property
    ''' <summary>
    ''' InitialCatalog
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InitialCatalog()
        Get
            ' Declared without a type, so it is Object; the getter still yields the combo text or
            ' an empty string.
            If optSQLServerSTD.Checked = True Then
                Return cboDataBases.Text.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value)
            cboDataBases.Text = value
        End Set
    End Property

    ''' <summary>
    ''' IntegratedSecurity
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IntegratedSecurity As Boolean
        Get
            If optSQLServerSTD.Checked = True Then
                ' Index 0 is Windows authentication, following the item order added in the
                ' constructor.
                Return cboAuth.SelectedIndex = 0
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Changing SelectedIndex fires cboAuth_SelectedValueChanged, which enables the
            ' credential fields only for index 1.
            If value = True Then
                cboAuth.SelectedIndex = 0
            Else
                cboAuth.SelectedIndex = 1
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserID
    ''' </summary>
    Public Property UserID() As String
        Get
            If optSQLServerSTD.Checked = True Then
                Return txtUserName.Text.ToString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            txtUserName.Text = value
        End Set
    End Property


    ''' <summary>
    ''' Password
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Password() As String
        Get
            If optSQLServerSTD.Checked = True Then
                Return txtPassword.Text
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            txtPassword.Text = value
        End Set
    End Property


    ''' <summary>
    ''' SavePassword
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SavePassword As Boolean
        Get
            If optSQLServerSTD.Checked = True Then
                Return chkSavePassword.Checked
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            chkSavePassword.Checked = value
        End Set
    End Property


    ''' <summary>
    ''' Werte
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Values() As DataBaseConnectionProperties
        Get
            ' Only server-mode settings are packed; SDFFile and SDFInitTableName are not part of
            ' the returned object.
            Dim stmp As New DataBaseConnectionProperties
            With stmp
                .InitialCatalog = InitialCatalog
                .IntegratedSecurity = IntegratedSecurity
                .Password = Password
                .SavePassword = SavePassword
                .ServerName = ServerName
                .UserID = UserID
            End With
            Return stmp
        End Get
        Set(ByVal value As DataBaseConnectionProperties)
            ' ServerName must be set before InitialCatalog, because changing cboServer.Text fires
            ' cboServer_TextChanged, which clears the database text again.
            ServerName = value.ServerName
            InitialCatalog = value.InitialCatalog
            IntegratedSecurity = value.IntegratedSecurity
            Password = value.Password
            SavePassword = value.SavePassword
            UserID = value.UserID
            ' SDFFile reads empty while the server option is selected, so this test passes only
            ' when the Compact option is already chosen, Compact is allowed and its file exists;
            ' otherwise the server option is selected.
            If System.IO.File.Exists(SDFFile) And AllowSDFDatabase = True Then
                optSQLServerCE.Checked = True
            Else
                optSQLServerSTD.Checked = True
            End If

        End Set
    End Property


#End Region


#Region "Control-Handles"

    Private Sub cboServer_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboServer.SelectedValueChanged

        Dim stmp As ComponentFactory.Krypton.Toolkit.KryptonComboBox = sender
        If Not stmp Is Nothing Then
            ' Acts only on the search entry, so selecting a real server name from the list does
            ' nothing here beyond what TextChanged does.
            If stmp.SelectedItem IsNot Nothing AndAlso stmp.SelectedItem.ToString = cSuche Then
                GetInstances()
                cboDataBases.Items.Clear()
                cboDataBases.Text = ""
                _RefreshDataBases = True

            End If
        End If
    End Sub

    Private Sub cboDataBases_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataBases.Click
        ' Lazy loading: the SMO query runs on the first click after the server changed, not on
        ' every click.
        If _RefreshDataBases = True Then GetDataBases()
    End Sub

    Private Sub cboServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServer.TextChanged

        ' Any edit to the server name invalidates the database list, which is refetched on the
        ' next click.
        cboDataBases.Items.Clear()
        cboDataBases.Text = ""
        _RefreshDataBases = True
    End Sub

    Private Sub cboAuth_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAuth.SelectedValueChanged
        ' Credentials apply only to SQL Server authentication at index 1.
        txtUserName.Enabled = cboAuth.SelectedIndex = 1
        txtPassword.Enabled = cboAuth.SelectedIndex = 1
        lblUserName.Enabled = cboAuth.SelectedIndex = 1
        lblPassword.Enabled = cboAuth.SelectedIndex = 1
        chkSavePassword.Enabled = cboAuth.SelectedIndex = 1

    End Sub

    Private Sub cmdDataBaseTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDataBaseTest.Click
        CheckConnection(True)
    End Sub
#End Region


#Region "Methoden"


    ''' <summary>
    ''' Returns True only after a connection actually opens; ShowMessage decides whether results and
    ''' errors are shown to the user, and every exception is caught and turned into False.
    ''' </summary>
    Public Function CheckConnection(Optional ByVal ShowMessage As Boolean = False) As Boolean
        Dim ceConn As SqlServerCe.SqlCeConnection = Nothing
        Try
            If optSQLServerSTD.Checked = True Then
                ' Both operands are evaluated, and the check fails only when nothing is selected
                ' and nothing is typed.
                If cboDataBases.SelectedItem Is Nothing And cboDataBases.Text.ToString = "" Then
                    If ShowMessage Then MessageBox.Show("Bitte geben Sie eine Datenbank an, mit der Sie sich verbinden möchten.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If


                Dim strConn As New SqlConnectionStringBuilder
                With strConn
                    ' The property getters return the control values here, because this branch
                    ' runs only with the server option selected.
                    .DataSource = ServerName
                    .InitialCatalog = InitialCatalog
                    .IntegratedSecurity = IntegratedSecurity
                    .UserID = UserID
                    .Password = Password

                End With
                Dim SQLConnection As New SqlClient.SqlConnection(strConn.ConnectionString)
                ' Open throws on failure, so a rejected login or unknown server ends in the Catch
                ' block rather than in the state test below.
                SQLConnection.Open()
                If SQLConnection.State = ConnectionState.Open Then
                    If ShowMessage Then MessageBox.Show("Das Testen der Verbindung war erfolgreich.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SQLConnection.Close()
                    Return True
                End If
                If ShowMessage Then MessageBox.Show("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SQLConnection.Close()
                Return False


            Else
                'SDF
                If Not System.IO.File.Exists(txtSDFDatabase.Text.Trim) Then
                    ' A missing file is not an error: an empty Compact database is created at the
                    ' typed path, so choosing a new file name in btnSelectFile_Click is enough.
                    Dim subEngine As New SqlServerCe.SqlCeEngine
                    subEngine.LocalConnectionString = "datasource = " & txtSDFDatabase.Text.Trim
                    subEngine.CreateDatabase()
                    subEngine = Nothing
                End If

                ' Checked again because CreateDatabase may not leave a file at the path.
                If Not System.IO.File.Exists(txtSDFDatabase.Text.Trim) Then
                    If ShowMessage Then MessageBox.Show("Datenbank ist nicht vorhanden und konnte nicht erstellt werden.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If


                Dim SQLConnection As New SqlServerCe.SqlCeConnection("datasource = " & txtSDFDatabase.Text.Trim)
                ' Kept outside the Try scope so the Catch block can dispose this connection if a
                ' later step throws.
                ceConn = SQLConnection
                SQLConnection.Open()

                'Tabelle anlegen, sofern sie nicht vorhanden ist
                Dim sqlCmd As New SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME=@TableName", SQLConnection)
                sqlCmd.Parameters.AddWithValue("@TableName", _SDFInitTableName)
                Dim No As Integer = CInt(sqlCmd.ExecuteScalar())

                If _SDFInitTableName <> "" And No = 0 Then
                    ' Bracket-quotes the name and doubles any closing bracket, e.g. a]b becomes
                    ' [a]]b]; the new table has a single ID INT column.
                    Dim NewTable As String = "CREATE TABLE [" & _SDFInitTableName.Replace("]", "]]") & "] (ID INT);"

                    sqlCmd = New SqlServerCe.SqlCeCommand(NewTable, SQLConnection)
                    sqlCmd.ExecuteScalar()

                End If

                If SQLConnection.State = ConnectionState.Open Then
                    If ShowMessage Then MessageBox.Show("Das Testen der Verbindung war erfolgreich.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SQLConnection.Close()
                    Return True
                End If
                If ShowMessage Then MessageBox.Show("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", "Datenbankverbindung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SQLConnection.Close()
                Return False

            End If
           
        Catch ex As Exception
            ' Disposes the Compact connection if it was created before the failure.
            If ceConn IsNot Nothing Then ceConn.Dispose()
            If ShowMessage Then MessageBox.Show(ex.Message, "Datenbankverbindungsfehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try
    End Function


    ''' <summary>
    ''' Replaces the server list with the instances found on the network, showing a wait cursor and
    ''' a placeholder entry during the blocking search.
    ''' </summary>
    Private Sub GetInstances()


        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' SelectedItem must not be Nothing here; the only caller runs after checking that it
        ' equals cSuche.
        If cboServer.SelectedItem.ToString = cSuche Then
            cboServer.Items.Clear()
            Dim stmp = cMsg
            cboServer.Items.Add(stmp)
            cboServer.SelectedItem = stmp

        End If
        ' Lets the combo repaint the placeholder before GetDataSources blocks the UI thread.
        Application.DoEvents()

        Cursor.Current = Cursors.WaitCursor

        Dim ServerName As String
        '' Aufzählen aller lokalen Instanzen von SQL Server
        Dim instance As System.Data.Sql.SqlDataSourceEnumerator
        instance = System.Data.Sql.SqlDataSourceEnumerator.Instance
        '' Alle SQL-Server-Instanzen ermitteln
        Dim table As DataTable
        table = instance.GetDataSources
        ''Alle Instanzen anzeigen
        cboServer.Items.Clear()
        For Each rowData As DataRow In table.Rows
            ServerName = rowData("ServerName").ToString()
            ' A default instance has an empty InstanceName; otherwise names join as
            ' server\instance, e.g. SRV and SQLEXPRESS give SRV\SQLEXPRESS.
            If rowData("InstanceName").ToString() <> "" Then
                ServerName += "\" & rowData("InstanceName").ToString()
            End If

            cboServer.Items.Add(ServerName)

        Next
        Cursor.Current = Cursors.Default

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' True while the database list is stale; it is set by the constructor, by a server change and
    ''' after a search, and cleared only after a successful enumeration.
    ''' </summary>
    Private _RefreshDataBases As Boolean = False

    ''' <summary>
    ''' Connects with SMO to the typed server, using SQL login credentials when index 1 is selected
    ''' and the default secure login otherwise, lists the accessible databases and selects the first
    ''' one.
    ''' </summary>
    Private Sub GetDataBases()


        Dim dblist As String
        ' Or evaluates both operands; the method proceeds when either a server is selected or some
        ' text is typed.
        If Not cboServer.SelectedItem Is Nothing Or cboServer.Text.ToString <> "" Then
            cboDataBases.Items.Clear()
            Dim srv As New Server(cboServer.Text.ToString)
            If cboAuth.SelectedIndex = 1 Then
                srv.ConnectionContext.LoginSecure = False
                srv.ConnectionContext.Login = txtUserName.Text
                srv.ConnectionContext.Password = txtPassword.Text
            End If

            Try
                ' Enumerating Databases makes SMO connect, so connection errors surface here and
                ' leave _RefreshDataBases set, and the next click retries.
                For Each AktDB As Database In srv.Databases
                    If AktDB.IsAccessible Then
                        dblist = AktDB.ToString
                        ' Strips one surrounding bracket pair, e.g. [Sales] becomes Sales, so the
                        ' name can be used as an InitialCatalog value.
                        If Strings.Left(dblist, 1) = "[" Then
                            dblist = dblist.Remove(0, 1)
                        End If
                        If Strings.Right(dblist, 1) = "]" Then
                            dblist = Strings.Left(dblist, dblist.Length - 1)
                        End If
                        cboDataBases.Items.Add(dblist)
                    End If
                Next
                _RefreshDataBases = False

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Fehler beim Ermitteln der Datenbanken...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            End Try
            Try

                ' With no accessible database the combo stays empty and nothing is selected.
                If cboDataBases.Items.Count = 0 Then
                    Exit Sub
                End If
                cboDataBases.SelectedIndex = 0
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Fehler aufgetreten...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        Else
            Exit Sub
        End If
    End Sub

#End Region




    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Width = 450
        Me.Height = 188
        ' The DropDownList style fixes the authentication items, so their indexes 0 and 1 keep the
        ' meaning the other methods rely on.
        cboServer.Items.Add(cSuche)
        With cboAuth
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Add("Windows-Authentifizierung")
            .Items.Add("SQL Server-Authentifizierung")
            ' Setting index 0 fires cboAuth_SelectedValueChanged and disables the credential
            ' fields from the start.
            .SelectedIndex = 0
        End With

        _RefreshDataBases = True
    End Sub

    ''' <summary>
    ''' Switches which controls are usable, so only the fields of the selected mode can be edited.
    ''' </summary>
    Private Sub optSQLServerCE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSQLServerCE.CheckedChanged
        If optSQLServerCE.Checked = True Then
            txtSDFDatabase.Enabled = True
            btnSelectFile.Enabled = True
            cboAuth.Enabled = False
            cboServer.Enabled = False
            txtPassword.Enabled = False
            txtUserName.Enabled = False
            cboDataBases.Enabled = False

        Else
            txtSDFDatabase.Enabled = False
            btnSelectFile.Enabled = False
            cboAuth.Enabled = True
            cboServer.Enabled = True
            ' Credential fields come back only when SQL Server authentication is selected.
            txtPassword.Enabled = cboAuth.SelectedIndex = 1
            txtUserName.Enabled = cboAuth.SelectedIndex = 1
            cboDataBases.Enabled = True

        End If
    End Sub

    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        Dim OpenCdbDlg As New System.Windows.Forms.OpenFileDialog
        Dim str As New System.Text.StringBuilder


        With OpenCdbDlg
            .Filter = "Microsoft SQL Server Compact Database (*.sdf)|*.sdf"
            .FilterIndex = 1
            .Title = "Microsoft SQL Server Compact Database öffnen"
            .CheckPathExists = True
            ' CheckFileExists is False so a new file name can be chosen; CheckConnection later
            ' creates that file.
            .CheckFileExists = False
            .RestoreDirectory = True
            .DefaultExt = "*.sdf"

            If .ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            Dim FF As String = .FileName

            If FF = "" Then
                Exit Sub
            End If

            txtSDFDatabase.Text = FF

        End With
    End Sub

    ''' <summary>
    ''' Refetches the databases on demand, whatever the state of _RefreshDataBases.
    ''' </summary>
    Private Sub cmdCheckDataBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckDataBase.Click
        GetDataBases()
    End Sub
End Class
