' Lets the user create a new project database on either a SQL Server instance named MultiBaseCS on
' this machine or on LocalDB, depending on DataBaseType. RefreshData runs whenever the project
' name or the type changes and previews the derived database name and .mdf path. The OK handler
' repeats the same name checks, deletes or rejects any existing database, and creates the database
' through SMO. It then polls until the database exists, adds a table named MultiBaseCS, and for
' SQL Server ensures a shared login and database user. Both Server connections are created lazily
' and cached in fields, so every step reuses the same SMO objects.
Imports System.Text.RegularExpressions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports Microsoft.Samples
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports System.IO

Public Class frmCreateDataBase

#Region "Properties"

    Private Enum eImageKey
        nError = 1
        nAlert = 2
        nOK = 3
    End Enum

    ''' <summary>
    ''' Must be set before any LocalDB path is derived or help is shown, because those steps read
    ''' Version and System from it; the constructor assigns it.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Cached SMO connection to the named instance, created on first use by SQL_Server and reused
    ''' for the form's lifetime.
    ''' </summary>
    Private _SQL_Server As Server
    Private _SQL_Server_LocalDB As Server
    ''' <summary>
    ''' Defaults to a full SQL Server instance unless the caller switches the type.
    ''' </summary>
    Private _DataBaseType As clsEnums.eCreateDataBaseType = clsEnums.eCreateDataBaseType.SQLServer

    ''' <summary>
    ''' Setting the type immediately calls RefreshData, so the header text and the previewed path
    ''' follow the new target without further user input.
    ''' </summary>
    Public Property DataBaseType As clsEnums.eCreateDataBaseType
        Get
            Return _DataBaseType
        End Get
        Set(value As clsEnums.eCreateDataBaseType)
            _DataBaseType = value
            RefreshData()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Lazily builds one Server object for MACHINENAME\MultiBaseCS with a SQL login rather than
    ''' Windows authentication; later reads return the same object.
    ''' </summary>
    Private ReadOnly Property SQL_Server As Server
        Get
            If _SQL_Server Is Nothing Then
                _SQL_Server = New Server(Environment.MachineName + "\MultiBaseCS")

                With _SQL_Server
                    .ConnectionContext.LoginSecure = False
                    .ConnectionContext.Login = "sa"
                    .ConnectionContext.Password = "<SQL_PASSWORD>"
                End With
            End If

            Return _SQL_Server
        End Get
    End Property

    ''' <summary>
    ''' The Server object is created once, but every read of this property walks all LocalDB logins
    ''' and re-alters the current Windows user's login. Each call therefore costs a round trip to
    ''' the server, and the polling loops repeat it.
    ''' </summary>
    Private ReadOnly Property SQL_Server_LocalDB As Server
        Get
            Dim Index1 As Integer
            If _SQL_Server_LocalDB Is Nothing Then _SQL_Server_LocalDB = New Server("(LocalDB)\MSSQLLocalDB")

            ' Matches the login name to the current Windows identity without regard to case or
            ' surrounding spaces, and sets that login's language to german.
            For Index1 = 0 To _SQL_Server_LocalDB.Logins.Count - 1
                If _SQL_Server_LocalDB.Logins(Index1).Name.Trim.ToLower = Security.Principal.WindowsIdentity.GetCurrent().Name.ToString().Trim.ToLower Then
                    _SQL_Server_LocalDB.Logins(Index1).Language = "german"
                    _SQL_Server_LocalDB.Logins(Index1).Alter()
                End If
            Next Index1

            Return _SQL_Server_LocalDB
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Application must be passed here because RefreshData and the help handlers dereference _App.
    ''' </summary>
    Public Sub New(NewApplication As clsApplication)
        InitializeComponent()
        Application = NewApplication
    End Sub

#End Region

#Region "Intern Events"

    ''' <summary>
    ''' Ends the dialog with Cancel so the caller can tell that no database was made.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Validates the name, resolves the data folder, clears or rejects an existing database,
    ''' creates the database, waits for it to appear, and adds the marker table. On SQL Server it
    ''' also provisions the shared user. Every early exit resets the wait cursor first, and only the
    ''' full path sets DialogResult to OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim NewDataBase As Database = Nothing
        Dim TestPath As String = ""
        Dim Prefix As String = ""
        Dim ProjektName As String = ""
        Dim CheckSuccess As Match
        Dim Index1 As Integer = 0

        Prefix = "10"

        ProjektName = txtProjektName.Value.Trim

        If ProjektName = "" Then
            MessageBox.Show("Bitte geben Sie einen Projektnamen für die neue Datenbank ein.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Length is checked before spaces become underscores, so "a b" (3 characters) passes and
        ' becomes "a_b".
        If ProjektName.Length < 3 Then
            MessageBox.Show("Bitte geben Sie einen gültigen Projektnamen (mind. 3 Zeichen) für die neue Datenbank ein.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Prefix = "20"

        ProjektName = ProjektName.Replace(" ", "_")

        ' Only letters, digits and underscores may remain, in either case. "my project" passes as
        ' "my_project", while "my-project" fails on the hyphen.
        CheckSuccess = Regex.Match(ProjektName, "^[A-Z0-9_]+$", RegexOptions.IgnoreCase)

        If Not CheckSuccess.Success Then
            MessageBox.Show("Bitte verwenden Sie für den Projektnamen keine Sonderzeichen.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Prefix = "30"

        ' DoEvents lets the wait cursor paint before the blocking SMO calls that follow.
        Me.Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        System.Windows.Forms.Application.DoEvents()

        ' The prefix is added after validation, so the stored name is always MultiBaseCS_ followed
        ' by the checked text.
        ProjektName = "MultiBaseCS_" + ProjektName

        Select Case DataBaseType
            Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                TestPath = _App.Version.LocalDBPath

                ' Drops one trailing backslash so that appending "\" + name gives a single
                ' separator. For example, "C:\Data\" becomes "C:\Data\MultiBaseCS_my_project.mdf".
                If TestPath.EndsWith("\") Then
                    TestPath = TestPath.Substring(0, TestPath.Length - 1)
                End If

            Case clsEnums.eCreateDataBaseType.SQLServer
                TestPath = SQL_Server.MasterDBPath

                If TestPath.EndsWith("\") Then
                    TestPath = TestPath.Substring(0, TestPath.Length - 1)
                End If
        End Select

        Prefix = "40"

        ' The folder must exist before the .mdf file is placed there; a missing folder aborts
        ' before anything is created or dropped.
        If Not System.IO.Directory.Exists(TestPath) Then
            UseWaitCursor = False
            Me.Cursor = Cursors.Default
            MessageBox.Show("Das Datenbankverzeichnis ist nicht vorhanden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Prefix = "50"

        Select Case DataBaseType
            Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                ' On LocalDB an existing database may be replaced after confirmation; answering
                ' anything but Yes leaves it untouched.
                If SQL_Server_LocalDB.Databases.Contains(ProjektName) Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default

                    If MessageBox.Show("Die angegebene Datenbank ist bereits vorhanden." + vbNewLine + vbNewLine + "Möchten Sie diese Datenbank trotzdem neu anlegen?", "MultiBaseCS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        Exit Sub
                    End If

                    ' A failed drop is ignored; the file check below decides whether creation can
                    ' go ahead.
                    Try
                        SQL_Server_LocalDB.Databases(ProjektName).Drop()
                    Catch ex As Exception

                    End Try

                    ' The log file is only deleted when the .mdf is found, and both use the same
                    ' folder and name as the new database.
                    If IO.File.Exists(TestPath + "\" + ProjektName + ".mdf") Then
                        IO.File.Delete(TestPath + "\" + ProjektName + ".mdf")
                        IO.File.Delete(TestPath + "\" + ProjektName + "_log.ldf")
                    End If

                    ' If the .mdf still exists after the drop and delete, creation would collide
                    ' with it, so the dialog stops here.
                    If IO.File.Exists(TestPath + "\" + ProjektName + ".mdf") Then
                        UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Die Datenbankdatei für diese Datenbank ist bereits vorhanden und konnte nicht gelöscht werden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If
            Case clsEnums.eCreateDataBaseType.SQLServer
                ' On SQL Server an existing database or a stray .mdf file is never overwritten;
                ' either one aborts the creation.
                If SQL_Server.Databases.Contains(ProjektName) Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Die angegebene Datenbank ist bereits vorhanden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If IO.File.Exists(TestPath + "\" + ProjektName + ".mdf") Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Die angegebene Datenbank ist bereits vorhanden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
        End Select

        Select Case DataBaseType
            Case clsEnums.eCreateDataBaseType.SQLServer
                NewDataBase = New Database(SQL_Server, ProjektName)
                With NewDataBase
                    .DatabaseOptions.AutoShrink = False
                    .DatabaseOptions.RecoveryModel = Microsoft.SqlServer.Management.Smo.RecoveryModel.Simple
                    ' A PRIMARY filegroup is added explicitly, so FileGroups(0) and Files(0) below
                    ' refer to that group and its single data file at TestPath\name.mdf.
                    .FileGroups.Add(New FileGroup(NewDataBase, "PRIMARY"))
                    .FileGroups(0).Files.Add(New DataFile(NewDataBase.FileGroups(0), ProjektName, TestPath + "\" + ProjektName + ".mdf"))
                    .FileGroups(0).Files(0).GrowthType = FileGrowthType.KB
                    .FileGroups(0).Files(0).Growth = 10240 '10MB
                    .Create()
                End With

            Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                NewDataBase = New Database(SQL_Server_LocalDB, ProjektName)
                With NewDataBase
                    .DatabaseOptions.AutoShrink = False
                    .DatabaseOptions.RecoveryModel = Microsoft.SqlServer.Management.Smo.RecoveryModel.Simple
                    .FileGroups.Add(New FileGroup(NewDataBase, "PRIMARY"))
                    .FileGroups(0).Files.Add(New DataFile(NewDataBase.FileGroups(0), ProjektName, TestPath + "\" + ProjektName + ".mdf"))
                    .FileGroups(0).Files(0).GrowthType = FileGrowthType.KB
                    .FileGroups(0).Files(0).Growth = 10240 '10MB
                    .Create()
                End With
        End Select

        Index1 = 0
        ' Waits for the new database to become visible. Each attempt pumps messages 11 times with
        ' 400 ms sleeps (about 4.4 s). The check runs before the counter limit, so up to 21
        ' attempts (about 92 s) are made before giving up.
        Do

            Prefix = "55"

            Index1 = Index1 + 1

            For Index2 As Integer = 0 To 10
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(400)
            Next Index2

            Select Case DataBaseType
                Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                    If SQL_Server_LocalDB.Databases.Contains(ProjektName) Then
                        Exit Do
                    End If
                Case clsEnums.eCreateDataBaseType.SQLServer
                    If SQL_Server.Databases.Contains(ProjektName) Then
                        Exit Do
                    End If
            End Select

            ' Reaching this means the database never appeared. Nothing already created is removed,
            ' and the dialog stays open.
            If Index1 > 20 Then
                UseWaitCursor = False
                Me.Cursor = Cursors.Default
                MessageBox.Show("Die Datenbank konnte nicht erzeugt werden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Loop

        ' A short pause follows before the table is added to the database that was just found.
        System.Windows.Forms.Application.DoEvents()
        Threading.Thread.Sleep(400)

        Prefix = "70"

        ' Adds a one-column table named MultiBaseCS with an int ID column to the new database.
        Dim BuildInfoTable As New Table(NewDataBase, "MultiBaseCS")
        Dim ID_Column As New Column(BuildInfoTable, "ID", DataType.Int)
        BuildInfoTable.Columns.Add(ID_Column)
        BuildInfoTable.Create()

        Index1 = 0
        ' Polls for the MultiBaseCS table using the same timing as the database wait: 11 × 400 ms
        ' per attempt, up to 21 attempts.
        Do

            Prefix = "75"

            Index1 = Index1 + 1

            For Index2 As Integer = 0 To 10
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(400)
            Next Index2

            ' Alter is sent on every attempt before the table collection is checked for the new
            ' table.
            NewDataBase.Alter()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            If NewDataBase.Tables.Contains("MultiBaseCS") Then
                Exit Do
            End If

            If Index1 > 20 Then
                UseWaitCursor = False
                Me.Cursor = Cursors.Default
                MessageBox.Show("Die Tabelle ""MultiBaseCS"" konnte nicht erstellt werden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Loop

        ' LocalDB needs no extra logins; only the SQL Server branch provisions the shared account.
        Select Case DataBaseType
            Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB

            Case clsEnums.eCreateDataBaseType.SQLServer
                'allgemeinen User für den HomeService anlegen (immer gleich, um ohne Usernamen connecten zu können)

                Dim HomeServerLogin As Login

                ' The server-wide login is created only once. Later databases reuse it, and its
                ' password is never changed here.
                If Not SQL_Server.Logins.Contains("MultiBaseCS_HomeUser") Then
                    HomeServerLogin = New Login(SQL_Server, "MultiBaseCS_HomeUser")

                    With HomeServerLogin
                        .DefaultDatabase = "master"
                        .PasswordPolicyEnforced = False
                        .PasswordExpirationEnabled = False
                        .Language = "german"
                        .Name = "MultiBaseCS_HomeUser"
                        .LoginType = LoginType.SqlLogin
                        .Create("<SQL_PASSWORD>")
                    End With

                    ' The login collection is refreshed before and after the role change so later
                    ' Contains checks see the new login.
                    SQL_Server.Logins.Refresh()

                    ' The new login is added to the sysadmin server role.
                    HomeServerLogin.AddToRole("sysadmin")
                    SQL_Server.Logins.Refresh()
                End If

                ' Each new database gets a user mapped to the shared login with db_owner. An
                ' existing user only has the role added if it is missing.
                If Not NewDataBase.Users.Contains("MultiBaseCS_HomeUser") Then
                    Dim NewDataBaseUser As New User(NewDataBase, "MultiBaseCS_HomeUser")
                    With NewDataBaseUser
                        .Login = "MultiBaseCS_HomeUser"
                        .DefaultSchema = "dbo"
                        .Create()
                        .AddToRole("db_owner")
                        .Alter()
                    End With
                Else
                    Dim NewDataBaseUser As New User(NewDataBase, "MultiBaseCS_HomeUser")

                    If Not NewDataBaseUser.EnumRoles.Contains("db_owner") Then
                        With NewDataBaseUser
                            .AddToRole("db_owner")
                            .Alter()
                        End With
                    End If
                End If

        End Select

        ' DialogResult is set to OK before the cursor is reset and the success message is shown,
        ' so the caller receives OK once the dialog returns.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

        UseWaitCursor = False
        Me.Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        ' The confirmation names the full prefixed database name, for example
        ' MultiBaseCS_my_project.
        ShowTaskDialog(Me, "MultiBaseCS", "MultiBaseCS-Datenbank erfolgreich angelegt", TaskDialogIcon.Information, "Die neue MultiBaseCS-Datenbank [" + ProjektName + "] wurde erfolgreich angelegt. ", TaskDialogCommonButtons.OK, "", 3.5 * 60, "Sie können sich nun mit dieser MultiBaseCS-Datenbank verbinden.", TaskDialogIcon.Warning)

    End Sub

    ''' <summary>
    ''' The preview updates on every edit of the name.
    ''' </summary>
    Private Sub txtProjektName_ValueChanged(Sender As Object) Handles txtProjektName.ValueChanged
        RefreshData()
    End Sub

    ''' <summary>
    ''' Also refreshes when focus leaves the name box, but never cancels validation.
    ''' </summary>
    Private Sub txtProjektName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtProjektName.Validating
        RefreshData()
    End Sub

    ''' <summary>
    ''' Mirrors the OK handler's name rules without showing messages. It updates the header, and
    ''' fills the name and path boxes only when the name passes every check.
    ''' </summary>
    Private Sub RefreshData()

        Dim ProjektName As String
        Dim LocalPath As String = ""
        Dim CheckSuccess As Match

        Select Case DataBaseType
            Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                KryptonHeader.Text = "Neue MultiBaseCS Datenbank anlegen (LocalDB)"
            Case clsEnums.eCreateDataBaseType.SQLServer
                KryptonHeader.Text = "Neue MultiBaseCS Datenbank anlegen"
        End Select

        ProjektName = txtProjektName.Value.Trim

        ' Both preview boxes are cleared first, so any failed check leaves them empty instead of
        ' showing a stale value.
        txtDataBaseName.Value = ""
        txtDataBasePath.Value = ""

        If ProjektName = "" Then
            Return
        End If

        If ProjektName.Length < 3 Then
            Return
        End If

        ' The order matches the OK handler, so the preview equals the name that will actually be
        ' created.
        ProjektName = ProjektName.Replace(" ", "_")

        CheckSuccess = Regex.Match(ProjektName, "^[A-Z0-9_]+$", RegexOptions.IgnoreCase)

        If Not CheckSuccess.Success Then
            Return
        End If

        ProjektName = "MultiBaseCS_" + ProjektName

        txtDataBaseName.Value = ProjektName

        ' Derives the same folder as the OK handler. For SQL Server this reads MasterDBPath, which
        ' opens the cached connection on the first preview.
        Select Case DataBaseType
            Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                LocalPath = _App.Version.LocalDBPath

                If LocalPath.EndsWith("\") Then
                    LocalPath = LocalPath.Substring(0, LocalPath.Length - 1)
                End If
            Case clsEnums.eCreateDataBaseType.SQLServer
                LocalPath = SQL_Server.MasterDBPath

                If LocalPath.EndsWith("\") Then
                    LocalPath = LocalPath.Substring(0, LocalPath.Length - 1)
                End If
        End Select

        ' Shows the exact .mdf path that creation will use, for example
        ' C:\Data\MultiBaseCS_my_project.mdf.
        txtDataBasePath.Value = LocalPath + "\" + ProjektName + ".mdf"

    End Sub

    ''' <summary>
    ''' Puts the caret in the project name box as soon as the dialog appears.
    ''' </summary>
    Private Sub frmCreateDataBase_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        txtProjektName.Focus()
    End Sub

    ''' <summary>
    ''' Opens the help topic for creating a database; the title-bar handler below opens the same
    ''' topic.
    ''' </summary>
    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        _App.System.ShowHelp(clsEnums.eHelpContext.SQL_Server_MultiBaseCS_Datenbank_anlegen, "")
    End Sub

    Private Sub frmConnection_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        _App.System.ShowHelp(clsEnums.eHelpContext.SQL_Server_MultiBaseCS_Datenbank_anlegen, "")
        ' Cancelling the event stops the form from entering its default context-help mode after
        ' the help topic has been opened.
        e.Cancel = True
    End Sub

#End Region

End Class
