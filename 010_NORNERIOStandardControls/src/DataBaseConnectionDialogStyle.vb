' Lets the user describe a database connection either as a SQL Server target (server, database,
' authentication mode, credentials) or as a SQL Server Compact .sdf file, and tests that choice.
' Each public getter reads its control but returns an empty string or False for fields of the mode
' that is not checked, and Values bundles those getters into one DataBaseConnectionProperties
' object. The server list is filled only when the user picks the search entry, which runs
' GetInstances. The database list is loaded by GetDataBases on the next click of the database
' combo, after any server change has set mRefreshDataBases. CheckConnection validates the current
' mode by opening a SqlConnection, or by creating the .sdf file if needed, opening it and ensuring
' the configured table exists.
Imports ComponentFactory.Krypton.Toolkit
Imports System.ComponentModel
Imports System.Text
Imports System.IO
Imports System.Data
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Sdk.Sfc
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.Sql
Imports System.Data.SqlServerCe
Imports System.ComponentModel.Design.Serialization
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports System

Public Class DataBaseConnectionDialogStyle


    ' ****************************************************************
    '   Instanzen-Klasse
    ' ****************************************************************
    Private Const cSuche As String = "<SQL-Server suchen>"
    ''' <summary>
    ''' Shown as the sole server item while the blocking enumeration runs.
    ''' </summary>
    Private Const cMsg As String = "<SQL-Server werden gesucht... Bitte warten...>"
    ''' <summary>
    ''' True means the database list is stale. Server changes and the constructor set it, and only a
    ''' successful GetDataBases listing clears it.
    ''' </summary>
    Private mRefreshDataBases As Boolean = False

#Region "Eigenschaften"
    ''' <summary>
    ''' In standard mode the getter returns an empty string, while the setter always writes the text
    ''' box whatever mode is active.
    ''' </summary>
    Public Property SDFFile As String
        Get
            Dim _out As String
            If optSQLServerSTD.Checked = True Then
                _out = ""
            Else
                _out = txtSDFDatabase.Text.ToString
            End If
            Return _out
        End Get
        Set(value As String)
            txtSDFDatabase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Stored trimmed; when empty, CheckConnection creates no table in the .sdf file.
    ''' </summary>
    Private mSDFInitTableName As String = ""
    ''' <summary>
    ''' Tabellenname zur Erstellung einer Dummy-Tabelle nach dem Einspielen der SDF-Datei
    ''' </summary>
    ''' <value>Datentabellenname als String</value>
    ''' <returns>Datentabellenname als String</returns>
    Public Property SDFInitTableName As String
        Get
            Return mSDFInitTableName
        End Get
        Set(value As String)
            mSDFInitTableName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Erlaubt die Eigenschaft, eine sdf-Datei vorauszusetzen
    ''' </summary>
    ''' <value>Eigenschaft für SDF-Datei Erlaubt (boolesch)</value>
    ''' <returns>Eigenschaft für SDF-Datei Erlaubt (boolesch)</returns>
    Public Property AllowSDFDatabase As Boolean
        Get
            Return optSQLServerCE.Enabled
        End Get
        Set(value As Boolean)
            optSQLServerCE.Enabled = value
            Label1.Enabled = value
            txtSDFDatabase.Enabled = value
            btnSelectFile.Enabled = value
            ' Turning the compact option off forces standard mode, so a disabled option cannot
            ' stay selected.
            If optSQLServerCE.Enabled = False Then
                optSQLServerSTD.Checked = True
            End If
        End Set
    End Property

    Public Property ServerName As String
        Get
            Dim _out As String
            If optSQLServerSTD.Checked = True Then
                _out = cboServer.Text.ToString
            Else
                _out = ""
            End If
            Return _out
        End Get
        Set(value As String)
            cboServer.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object, but the getter always yields a String, and the setter assigns the value
    ''' straight to the combo text.
    ''' </summary>
    Public Property InitialCatalog As Object
        Get
            Dim _out As String
            If optSQLServerSTD.Checked = True Then
                _out = cboDataBases.Text.ToString
            Else
                _out = ""
            End If
            Return _out
        End Get
        Set(value As Object)
            cboDataBases.Text = value
        End Set
    End Property

    Public Property IntegratedSecurity As Boolean
        Get
            Dim _out As Boolean
            If optSQLServerSTD.Checked = True Then
                ' Index 0 is Windows authentication and index 1 is SQL Server authentication,
                ' matching the order the constructor adds them.
                _out = (cboAuth.SelectedIndex = 0)
            Else
                _out = False
            End If
            Return _out
        End Get
        Set(value As Boolean)
            ' Changing the index raises cboAuth_SelectedValueChanged, which enables or disables
            ' the credential fields to match.
            If value = True Then
                cboAuth.SelectedIndex = 0
            Else
                cboAuth.SelectedIndex = 1
            End If
        End Set
    End Property

    Public Property UserID As String
        Get
            Dim _out As String
            If optSQLServerSTD.Checked = True Then
                _out = txtUserName.Text.ToString
            Else
                _out = ""
            End If
            Return _out
        End Get
        Set(value As String)
            txtUserName.Text = value
        End Set
    End Property

    Public Property Password As String
        Get
            Dim _out As String
            If optSQLServerSTD.Checked = True Then
                _out = txtPassword.Text
            Else
                _out = ""
            End If
            Return _out
        End Get
        Set(value As String)
            txtPassword.Text = value
        End Set
    End Property

    Public Property SavePassword As Boolean
        Get
            Dim _out As Boolean
            If optSQLServerSTD.Checked = True Then
                _out = chkSavePassword.Checked
            Else
                _out = False
            End If
            Return _out
        End Get
        Set(value As Boolean)
            chkSavePassword.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Each property already blanks the fields of the inactive mode. In compact mode, for example,
    ''' ServerName, InitialCatalog, UserID and Password come out empty and AttachDBFilename carries
    ''' the path.
    ''' </summary>
    Public Property Values As DataBaseConnectionProperties
        Get
            Dim o As New DataBaseConnectionProperties
            With o
                .InitialCatalog = InitialCatalog
                .IntegratedSecurity = IntegratedSecurity
                .Password = Password
                .SavePassword = SavePassword
                .ServerName = ServerName
                .UserID = UserID
                .AttachDBFilename = SDFFile
            End With
            Return o
        End Get
        Set(value As DataBaseConnectionProperties)
            ' ServerName must be set before InitialCatalog, because changing the server text
            ' raises cboServer_TextChanged, which clears the database text and would wipe a
            ' catalog written earlier.
            ServerName = value.ServerName
            InitialCatalog = value.InitialCatalog
            IntegratedSecurity = value.IntegratedSecurity
            Password = value.Password
            SavePassword = value.SavePassword
            UserID = value.UserID
            SDFFile = value.AttachDBFilename
            ' The file name is read from the text box, since the SDFFile getter yields an empty
            ' string while the standard option is checked. Compact
            ' mode is chosen only when the file exists and compact is allowed.
            If IO.File.Exists(txtSDFDatabase.Text) = True And AllowSDFDatabase = True Then
                optSQLServerCE.Checked = True
            Else
                optSQLServerSTD.Checked = True
            End If



        End Set
    End Property

#End Region
    ''' <summary>
    ''' Any selection change empties the database list and marks it for reloading; choosing the
    ''' search entry also starts enumeration first.
    ''' </summary>
    Private Sub cboServer_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cboServer.SelectedValueChanged
        Dim s As ComboBox = sender
        ' SelectedItem is Nothing when the text was typed rather than picked, so the check guards
        ' the ToString call.
        If s.SelectedItem IsNot Nothing AndAlso s.SelectedItem.ToString = cSuche Then
            'Instanzen auflisten
            GetInstances()
        End If
        cboDataBases.Items.Clear()
        cboDataBases.Text = ""
        mRefreshDataBases = True
    End Sub

    ''' <summary>
    ''' Databases are queried only on the first click after a server change, so no server round trip
    ''' happens for every keystroke in the server box.
    ''' </summary>
    Private Sub cboDataBases_Click(sender As Object, e As System.EventArgs) Handles cboDataBases.Click
        If mRefreshDataBases = True Then
            GetDataBases()
        End If
    End Sub

    ''' <summary>
    ''' Typing a server name invalidates the database list in the same way as picking one.
    ''' </summary>
    Private Sub cboServer_TextChanged(sender As Object, e As System.EventArgs) Handles cboServer.TextChanged
        cboDataBases.Items.Clear()
        cboDataBases.Text = ""
        mRefreshDataBases = True
    End Sub

    ''' <summary>
    ''' The user name, password and save-password controls are usable only with SQL Server
    ''' authentication (index 1).
    ''' </summary>
    Private Sub cboAuth_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cboAuth.SelectedValueChanged
        txtUserName.Enabled = (cboAuth.SelectedIndex = 1)
        txtPassword.Enabled = (cboAuth.SelectedIndex = 1)
        lblUserName.Enabled = (cboAuth.SelectedIndex = 1)
        lblPassword.Enabled = (cboAuth.SelectedIndex = 1)
        chkSavePassword.Enabled = (cboAuth.SelectedIndex = 1)
    End Sub

    Private Sub cmdDataBaseTest_Click(sender As System.Object, e As System.EventArgs) Handles cmdDataBaseTest.Click
        CheckConnection(True)
    End Sub

    ''' <summary>
    ''' Returns True only when a connection was opened. Every exception is caught and turned into
    ''' False, and messages appear only when ShowMessage is True. In compact mode it may create the
    ''' .sdf file and a table as side effects.
    ''' </summary>
    Public Function CheckConnection(Optional ShowMessage As Boolean = False) As Boolean
        Try
            If optSQLServerSTD.Checked = True Then
                ' A database name must be given, either selected or typed; if both are empty the
                ' method returns False without contacting the server.
                If cboDataBases.SelectedItem Is Nothing And cboDataBases.Text.ToString = "" Then
                    If ShowMessage = True Then
                        MsgBox("Bitte geben Sie eine Datenbank an, mit der Sie sich verbinden möchten.", MsgBoxStyle.Exclamation, "Datenbankverbindung")
                    End If
                    Return False
                End If
                ' Built from the public properties, which in standard mode return the current
                ' control values.
                Dim csb As New SqlConnectionStringBuilder
                With csb
                    .DataSource = ServerName
                    .InitialCatalog = InitialCatalog
                    .IntegratedSecurity = IntegratedSecurity
                    .UserID = UserID
                    .Password = Password

                End With
                ' Open throws when the server or login is unreachable; the outer Catch turns that
                ' into False with the error text.
                Dim _cn As New SqlConnection(csb.ConnectionString)
                _cn.Open()
                If _cn.State = ConnectionState.Open Then
                    If ShowMessage = True Then
                        MsgBox("Das Testen der Verbindung war erfolgreich.", MsgBoxStyle.Information, "Datenbankverbindung")
                    End If
                    _cn.Close()
                    Return True
                Else
                    If ShowMessage = True Then
                        MsgBox("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", MsgBoxStyle.Exclamation, "Datenbankverbindung")
                    End If
                    _cn.Close()
                    Return False
                End If
            Else
                ' Compact mode: a missing file is first created as an empty database, so a new
                ' name entered in the file dialog yields a fresh database.
                If IO.File.Exists(txtSDFDatabase.Text.Trim) = False Then
                    Dim engine As SqlServerCe.SqlCeEngine
                    engine = New SqlServerCe.SqlCeEngine
                    Try
                        engine.LocalConnectionString = "datasource = " + txtSDFDatabase.Text.Trim
                        engine.CreateDatabase()
                    Finally
                        engine.Dispose()
                    End Try
                    engine = Nothing
                End If
                ' Checked again because CreateDatabase can fail to produce the file without the
                ' earlier check noticing.
                If IO.File.Exists(txtSDFDatabase.Text.Trim) = False Then
                    If ShowMessage = True Then
                        MsgBox("Datenbank ist nicht vorhanden und konnte nicht erstellt werden.", MsgBoxStyle.Exclamation, "Datenbankverbindung")
                    End If
                    Return False
                End If
                Using _cn As New SqlServerCe.SqlCeConnection("datasource = " + txtSDFDatabase.Text.Trim)
                _cn.Open()
                ' The table name is passed as a parameter, and the count tells whether that table
                ' already exists in the file.
                Dim command = New SqlCeCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME=@TableName", _cn)
                command.Parameters.AddWithValue("@TableName", mSDFInitTableName)
                Dim result As Integer = command.ExecuteScalar
                ' Example: with SDFInitTableName "Kunden" and a fresh file the count is 0, so
                ' CREATE TABLE [Kunden] (ID INT) runs; on the next test the count is 1 and nothing
                ' is created.
                If mSDFInitTableName <> "" And result = 0 Then
                    Dim o As String
                    ' Doubling a closing bracket keeps the bracket-quoted identifier intact, so a
                    ' name such as a]b becomes [a]]b].
                    o = "CREATE TABLE [" & mSDFInitTableName.Replace("]", "]]") & "] (ID INT);"
                    command = New SqlCeCommand(o, _cn) 'kein Sinn, aber obligatorisch momentan
                    command.ExecuteScalar()
                End If
                If _cn.State = ConnectionState.Open Then
                    If ShowMessage = True Then
                        MsgBox("Das Testen der Verbindung war erfolgreich.", MsgBoxStyle.Information, "Datenbankverbindung")
                    End If
                    _cn.Close()
                    Return True
                Else
                    If ShowMessage = True Then
                        MsgBox("Es konnte keine Verbindung zur angegebenen Datenbank hergestellt werden.", MsgBoxStyle.Exclamation, "Datenbankverbindung")
                    End If
                    _cn.Close()
                    Return False
                End If
                End Using
            End If
        Catch ex As Exception
            If ShowMessage = True Then
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Datenbankverbindungsfehler")
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the server list with the wait message, then asks SqlDataSourceEnumerator for
    ''' visible instances, which blocks the UI thread. It then rebuilds the list as Server or
    ''' Server\Instance entries, and on any error restores the search entry and reports the message.
    ''' </summary>
    Private Sub GetInstances()
        Dim dtSQLInstances As DataTable
        Dim sdsenum As SqlDataSourceEnumerator
        Dim sout As String ' out
        Try
            ' The only caller runs this with the search entry selected, so the placeholder message
            ' takes over the list during the search.
            If cboServer.SelectedItem.ToString = cSuche Then
                cboServer.Items.Clear()
                sout = cMsg
                cboServer.Items.Add(sout)
                cboServer.SelectedItem = sout
            End If
            ' Lets the combo repaint with the wait message before the blocking enumeration starts.
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            sdsenum = SqlDataSourceEnumerator.Instance
            dtSQLInstances = sdsenum.GetDataSources()
            cboServer.Items.Clear()
            For Each dr As DataRow In dtSQLInstances.Rows
                sout = dr("ServerName").ToString
                ' A default instance has an empty InstanceName and appears as just the host, e.g.
                ' HOST; a named one appears as HOST\SQLEXPRESS.
                If Not dr("InstanceName").ToString = "" Then
                    sout = sout & "\" & dr("InstanceName").ToString
                End If
                cboServer.Items.Add(sout)
            Next
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            cboServer.Items.Clear()
            cboServer.Items.Add(cSuche)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Fehler beim Suchen der SQL-Server...")
        End Try
        ' Restores the normal cursor on every path, including after the Catch branch.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Lists the accessible databases of the server in the server box through SMO, then selects the
    ''' first one. It uses Windows authentication unless SQL Server authentication is chosen.
    ''' </summary>
    Private Sub GetDataBases()
        Dim sout As String
        Dim srv As Server
        Dim db As Database
        ' Runs when a server is either selected or typed; with neither, the database list is left
        ' as it is.
        If Not cboServer.SelectedItem Is Nothing Or Not cboServer.Text.ToString = "" Then
            cboDataBases.Items.Clear()
            ' A Server built from only a name connects with Windows authentication. With SQL
            ' Server authentication, the login chosen in this panel is used for listing databases.
            srv = New Server(cboServer.Text.ToString)
            If cboAuth.SelectedIndex = 1 Then
                srv.ConnectionContext.LoginSecure = False
                srv.ConnectionContext.Login = txtUserName.Text
                srv.ConnectionContext.Password = txtPassword.Text
            End If
            Try
                For Each db In srv.Databases
                    ' Databases the login cannot open are left out of the list.
                    If db.IsAccessible Then
                        ' If the name comes back wrapped as [Sales], the outer brackets are
                        ' stripped to give Sales, the form the connection string expects.
                        sout = db.ToString
                        If Strings.Left(sout, 1) = "[" Then
                            sout = sout.Remove(0, 1)
                        End If
                        If Strings.Right(sout, 1) = "]" Then
                            sout = Strings.Left(sout, sout.Length - 1)
                        End If
                        cboDataBases.Items.Add(sout)
                    End If
                Next
                ' Cleared only after a full listing, so a failed attempt is retried on the next
                ' click.
                mRefreshDataBases = False
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Fehler beim ermitteln der Datenbanken...")
                ' Leaving here skips the automatic selection, so whatever items were added before
                ' the error stay unselected.
                Exit Sub
            End Try
            Try
                ' With no accessible databases the combo stays empty; otherwise the first database
                ' becomes the choice.
                If cboDataBases.Items.Count = 0 Then Exit Sub
                cboDataBases.SelectedIndex = 0
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Fehler aufgetreten...")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets a fixed size, seeds the server list with the search entry and fills the authentication
    ''' list in the order the index checks rely on. Selecting index 0 defaults to Windows
    ''' authentication and disables the credential fields through the change handler.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Width = 450
        Me.Height = 188
        cboServer.Items.Add(cSuche)
        cboAuth.DropDownStyle = ComboBoxStyle.DropDownList
        cboAuth.Items.Add("Windows-Authentifizierung")
        cboAuth.Items.Add("SQL Server-Authentifizierung")
        cboAuth.SelectedIndex = 0
        mRefreshDataBases = True
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Switches which group of controls is usable: the file path and its browse button for compact
    ''' mode, or the server, authentication, credential and database controls for standard mode.
    ''' </summary>
    Private Sub optSQLServerCE_CheckedChanged(sender As Object, e As System.EventArgs) Handles optSQLServerCE.CheckedChanged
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
            txtPassword.Enabled = True
            txtUserName.Enabled = True
            cboDataBases.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Datei-Auswahldialog für die SDF-Datenbank aufrufen
    ''' </summary>
    Private Sub btnSelectFile_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectFile.Click
        ' CheckFileExists is False so a new .sdf name can be entered, which CheckConnection later
        ' creates. The text box changes only when the dialog returns OK with a non-empty file
        ' name.
        Using browser As New OpenFileDialog()
        Dim ret As String = ""
        Dim buffer As StringBuilder = New System.Text.StringBuilder()
        With browser
            .Filter = "Microsoft SQL Server Compact Database (*.sdf)|*.sdf"
            .FilterIndex = 1
            .Title = "Microsoft SQL Server Compact Database öffnen"
            .CheckPathExists = True
            .CheckFileExists = False
            .RestoreDirectory = True
            .DefaultExt = "*.sdf"
            If .ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            ret = .FileName
            If ret = "" Then Exit Sub
        End With
        txtSDFDatabase.Text = ret
        End Using
    End Sub
End Class
