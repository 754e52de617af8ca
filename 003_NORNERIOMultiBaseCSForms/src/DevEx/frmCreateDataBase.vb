' Dialog that creates a new, empty project database either on a named SQL Server instance on the
' local machine or on the per-user LocalDB instance, using SMO. The project name typed by the user
' is normalized and prefixed, then previewed live as database name and data-file path. OK
' validates the name, checks for an existing database or data file, creates the database and one
' marker table, and waits until the server reports them. On the full server it also makes sure a
' fixed SQL login and a matching db_owner user exist. The data directory is resolved once per
' database type and cached for all later calls.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports Microsoft.Samples
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Namespace DevEx
    Public Class frmCreateDataBase
        ''' <summary>
        ''' Owning application object; used for error logging, help and the LocalDB path, so it must
        ''' be set (the constructor does this) before any of those run.
        ''' </summary>
        Private _App As clsApplication = Nothing
        Private _SQL_Server As Server
        Private _SQL_Server_LocalDB As Server
        ''' <summary>
        ''' Chooses the target server for every step; assign it before the dialog is shown, because
        ''' the setter clears the cached directory and refreshes the preview.
        ''' </summary>
        Private _DataBaseType As clsEnums.eCreateDataBaseType = clsEnums.eCreateDataBaseType.SQLServer
        ''' <summary>
        ''' Cached data directory without a trailing backslash; Nothing means not yet resolved, and
        ''' a failed lookup leaves it Nothing so the next call tries again.
        ''' </summary>
        Private _DatenbankVerzeichnis As String = Nothing

        ''' <summary>
        ''' Limit applied before the 12-character prefix is added: 116 + 12 = 128, the maximum
        ''' length of a SQL Server identifier.
        ''' </summary>
        Private Const cMaxProjektnamenlaenge As Integer = 116

        Public Property DataBaseType As clsEnums.eCreateDataBaseType
            Get
                Return _DataBaseType
            End Get
            Set(ByVal value As clsEnums.eCreateDataBaseType)
                _DataBaseType = value
                ' The directory differs between server types, so the cached one is dropped and
                ' RefreshData looks it up again for the new type.
                _DatenbankVerzeichnis = Nothing
                RefreshData()
            End Set
        End Property
        <Browsable(False)>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set
                _App = Value
            End Set
        End Property

        Private ReadOnly Property SQL_Server As Server
            Get
                ' Created lazily on first use and reused afterwards, so all operations share one
                ' SMO connection using SQL authentication rather than Windows authentication.
                If _SQL_Server Is Nothing Then
                    _SQL_Server = New Server(Environment.MachineName & "\MultiBaseCS")
                    With _SQL_Server
                        .ConnectionContext.LoginSecure = False
                        .ConnectionContext.Login = "sa"
                        .ConnectionContext.Password = "<SQL_PASSWORD>"
                    End With
                End If

                Return _SQL_Server
            End Get
        End Property
        Private ReadOnly Property SQL_Server_LocalDB As Server
            Get
                Dim I As Integer

                ' Only the server object is cached; the loop below runs on every read of this
                ' property, each time setting the language of the login matching the current
                ' Windows account to German and saving it with Alter.
                If _SQL_Server_LocalDB Is Nothing Then
                    _SQL_Server_LocalDB = New Server("(LocalDB)\MSSQLLocalDB")
                End If

                For I = 0 To _SQL_Server_LocalDB.Logins.Count - 1
                    If _SQL_Server_LocalDB.Logins.Item(I).Name.Trim.ToLower = System.Security.Principal.WindowsIdentity.GetCurrent.Name.ToString.Trim.ToLower Then
                        _SQL_Server_LocalDB.Logins.Item(I).Language = "german"
                        _SQL_Server_LocalDB.Logins.Item(I).Alter()
                    End If
                Next

                Return _SQL_Server_LocalDB
            End Get
        End Property


        Public Sub New(NewApplication As clsApplication)
            MyBase.New()
            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()
            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            Application = NewApplication
        End Sub
        Private Sub frmCreateDataBase_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            Dim Fehler As String = ""
            Dim DatenbankVerzeichnis As String

            ' The local variable shadows the function of the same name, hence the explicit Me.
            ' qualifier; this call also opens the first server connection.
            DatenbankVerzeichnis = Me.DatenbankVerzeichnis(Fehler)

            ' An empty result means the server or path could not be reached, so the dialog cancels
            ' itself at once instead of letting the user type a name.
            If DatenbankVerzeichnis = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Verbindung zum Datenbankserver", "Die Verbindung zum Datenbankserver ist fehlgeschlagen. " &
                                           "Eine neue Datenbank kann nicht angelegt werden." & vbNewLine & vbNewLine &
                                           Fehler, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                DialogResult = DialogResult.Cancel
                Me.Close()
            Else
                txtProjektName.FocusEditor()
            End If
        End Sub

        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
            DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub
        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
            Dim Projektname As String = ""
            Dim Datenbank As Database = Nothing
            Dim TableMultiBaseCS As Table
            Dim ColumnID As Column
            Dim SQLLogin As Login
            Dim SQLUser As User
            Dim DatenbankVerzeichnis As String = ""
            Dim NeueDatenbank As Boolean = False
            Dim Erfolgreich As Boolean = False

            ' The same normalization is done in RefreshData, so the preview matches what is
            ' created here; only this method checks the maximum length.
            Projektname = txtProjektName.Value.Trim
            If Not Projektname = "" Then
                ' The minimum is checked before spaces become underscores, which does not change
                ' the length: "a b" passes and becomes "a_b".
                If Projektname.Length < 3 Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Projektname zu kurz", "Bitte geben Sie einen gültigen Projektnamen (mind. 3 Zeichen) für die neue Datenbank ein.",
                                               "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    Projektname = Projektname.Replace(" ", "_")
                    ' Accepts only ASCII letters, digits and underscores (case-insensitive), so
                    ' characters such as "-" or umlauts are rejected.
                    Dim NamePruefung As Match = Regex.Match(Projektname, "^[A-Z0-9_]+$", RegexOptions.IgnoreCase)
                    If Not NamePruefung.Success Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Sonderzeichen im Projektnamen", "Bitte verwenden Sie für den Projektnamen keine Sonderzeichen.",
                                               "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    Else
                        If Projektname.Length > cMaxProjektnamenlaenge Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Projektname zu lang", "Der Projektname darf höchstens " & cMaxProjektnamenlaenge & " Zeichen lang sein.",
                                                   "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                End If
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Projektname angegeben", "Bitte geben Sie einen Projektnamen für die neue Datenbank ein.",
                                               "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Footer disabled and wait cursor shown during the blocking work; the Finally block
            ' restores both, including after each Exit Sub inside the Try.
            FormFooter.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            UseWaitCursor = True
            Update()
            Try
                ' The prefix is added only after validation, so the 116-character limit yields at
                ' most 128 characters here.
                Projektname = "MultiBaseCS_" & Projektname

                Dim Fehler As String = ""
                ' Usually returns the cached value from Shown or RefreshData without contacting
                ' the server again.
                DatenbankVerzeichnis = Me.DatenbankVerzeichnis(Fehler)
                If DatenbankVerzeichnis = "" Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    clsTaskDialog.ZeigeMeldung(Nothing, "Datenbankverzeichnis nicht ermittelt", "Das Datenbankverzeichnis konnte nicht ermittelt werden." & vbNewLine & vbNewLine &
                                               Fehler, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    If Not Directory.Exists(DatenbankVerzeichnis) Then
                        UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        clsTaskDialog.ZeigeMeldung(Nothing, "Datenbankverzeichnis nicht gefunden", "Das Datenbankverzeichnis ist nicht vorhanden.",
                                                    "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End If

                Select Case DataBaseType

                    Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                        ' On LocalDB an existing database may be replaced after confirmation; on
                        ' the full server it is always refused.
                        If SQL_Server_LocalDB.Databases.Contains(Projektname) Then
                            UseWaitCursor = False
                            Me.Cursor = Cursors.Default
                            If clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank bereits vorhanden", "Die angegebene Datenbank ist bereits vorhanden." & vbNewLine & vbNewLine &
                                                          "Möchten Sie diese Datenbank trotzdem neu anlegen?",
                                                          "MultiBaseCS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                                Exit Sub
                            Else
                                Try
                                    ' A failed drop only warns; the code then deletes the files
                                    ' itself and aborts only if the .mdf file is still there
                                    ' afterwards.
                                    SQL_Server_LocalDB.Databases(Projektname).Drop()
                                Catch ex As Exception
                                    clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank nicht vollständig entfernt", "Die bestehende Datenbank konnte nicht vollständig entfernt werden. " &
                                                               "Die Dateien werden nun manuell gelöscht." & vbNewLine & vbNewLine & ex.Message,
                                                               "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try
                                If File.Exists(DatenbankVerzeichnis & "\" & Projektname & ".mdf") Then
                                    File.Delete(DatenbankVerzeichnis & "\" & Projektname & ".mdf")
                                    ' Removes the log file by the name pattern "<name>_log.ldf"
                                    ' next to the data file.
                                    File.Delete(DatenbankVerzeichnis & "\" & Projektname & "_log.ldf")
                                End If
                                If File.Exists(DatenbankVerzeichnis & "\" & Projektname & ".mdf") Then
                                    UseWaitCursor = False
                                    Me.Cursor = Cursors.Default
                                    clsTaskDialog.ZeigeMeldung(Nothing, "Datenbankdatei konnte nicht gelöscht werden", "Die Datenbankdatei für diese Datenbank ist bereits vorhanden und konnte nicht gelöscht werden.",
                                                                    "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If
                            End If
                        End If

                    Case clsEnums.eCreateDataBaseType.SQLServer
                        If SQL_Server.Databases.Contains(Projektname) Then
                            UseWaitCursor = False
                            Me.Cursor = Cursors.Default

                            clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank bereits vorhanden", "Die angegebene Datenbank ist bereits vorhanden.",
                                    "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        Else
                            ' A leftover .mdf file without a registered database also blocks
                            ' creation, since the new data file would use exactly that path.
                            If File.Exists(DatenbankVerzeichnis & "\" & Projektname & ".mdf") Then
                                UseWaitCursor = False
                                Me.Cursor = Cursors.Default
                                clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank bereits vorhanden", "Die angegebene Datenbank ist bereits vorhanden.",
                                        "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                        End If

                End Select

                Select Case DataBaseType
                    Case clsEnums.eCreateDataBaseType.SQLServer
                        ' Creates the database with a single PRIMARY filegroup holding one data
                        ' file at "<directory>\<name>.mdf", growing in steps of 10240 KB (10 MB),
                        ' simple recovery and no auto-shrink.
                        Datenbank = New Database(SQL_Server, Projektname)
                        With Datenbank
                            .DatabaseOptions.AutoShrink = False
                            .DatabaseOptions.RecoveryModel = RecoveryModel.Simple
                            .FileGroups.Add(New FileGroup(Datenbank, "PRIMARY"))
                            .FileGroups(0).Files.Add(New DataFile(Datenbank.FileGroups(0), Projektname, DatenbankVerzeichnis & "\" & Projektname & ".mdf"))
                            .FileGroups(0).Files(0).GrowthType = FileGrowthType.KB
                            .FileGroups(0).Files(0).Growth = 10240
                            .Create()
                        End With
                        ' Marks that this call created the database, so the Catch block drops only
                        ' a database it created itself.
                        NeueDatenbank = True

                    Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                        Datenbank = New Database(SQL_Server_LocalDB, Projektname)
                        With Datenbank
                            .DatabaseOptions.AutoShrink = False
                            .DatabaseOptions.RecoveryModel = RecoveryModel.Simple
                            .FileGroups.Add(New FileGroup(Datenbank, "PRIMARY"))
                            .FileGroups(0).Files.Add(New DataFile(Datenbank.FileGroups(0), Projektname, DatenbankVerzeichnis & "\" & Projektname & ".mdf"))
                            .FileGroups(0).Files(0).GrowthType = FileGrowthType.KB
                            .FileGroups(0).Files(0).Growth = 10240
                            .Create()
                        End With
                        NeueDatenbank = True
                End Select

                Dim Server As Server = If(DataBaseType = clsEnums.eCreateDataBaseType.SQLExpressLocalDB, SQL_Server_LocalDB, SQL_Server)
                ' Polls until the new database is listed, because the following table creation
                ' needs it; WarteBis blocks the UI thread while it waits.
                If Not WarteBis(Function() As Boolean
                                    Server.Databases.Refresh()
                                    Return Server.Databases.Contains(Projektname)
                                End Function) Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank nicht erzeugt", "Die Datenbank konnte nicht erzeugt werden.",
                                    "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' Creates a marker table with the prefix's name and one int column "ID", then
                ' waits until the database lists it.
                TableMultiBaseCS = New Table(Datenbank, "MultiBaseCS")
                ColumnID = New Column(TableMultiBaseCS, "ID", DataType.Int)
                TableMultiBaseCS.Columns.Add(ColumnID)
                TableMultiBaseCS.Create()

                If Not WarteBis(Function() As Boolean
                                    Datenbank.Tables.Refresh()
                                    Return Datenbank.Tables.Contains("MultiBaseCS")
                                End Function) Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    clsTaskDialog.ZeigeMeldung(Nothing, "Tabelle »MultiBaseCS« nicht erstellt", "Die Tabelle ""MultiBaseCS"" konnte nicht erstellt werden.",
                                    "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                Select Case DataBaseType
                    Case clsEnums.eCreateDataBaseType.SQLServer
                        ' The server-wide login is created only once; later databases reuse it and
                        ' get only their own user.
                        If Not SQL_Server.Logins.Contains("MultiBaseCS_HomeUser") Then
                            SQLLogin = New Login(SQL_Server, "MultiBaseCS_HomeUser")

                            With SQLLogin
                                .DefaultDatabase = "master"
                                .PasswordPolicyEnforced = False
                                .PasswordExpirationEnabled = False
                                .Language = "german"
                                .Name = "MultiBaseCS_HomeUser"
                                .LoginType = LoginType.SqlLogin
                                .Create("<SQL_PASSWORD>")
                            End With
                            SQL_Server.Logins.Refresh()

                            ' The login is refreshed after creation before being added to the
                            ' sysadmin role.
                            SQLLogin.AddToRole("sysadmin")
                            SQL_Server.Logins.Refresh()
                        End If

                        ' Maps the login into the new database as a user with default schema dbo
                        ' and the db_owner role.
                        If Not Datenbank.Users.Contains("MultiBaseCS_HomeUser") Then
                            SQLUser = New User(Datenbank, "MultiBaseCS_HomeUser")
                            With SQLUser
                                .Login = "MultiBaseCS_HomeUser"
                                .DefaultSchema = "dbo"
                                .Create()

                                .AddToRole("db_owner")
                                .Alter()
                            End With
                        Else
                            SQLUser = New User(Datenbank, "MultiBaseCS_HomeUser")
                            If Not SQLUser.EnumRoles.Contains("db_owner") Then
                                With SQLUser
                                    .AddToRole("db_owner")
                                    .Alter()
                                End With
                            End If
                        End If
                    ' LocalDB databases get no extra login or user here.
                    Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                End Select

                Erfolgreich = True
            Catch ex As Exception
                ' Any failure is logged, a database created by this call is dropped again, and the
                ' error text is shown; the dialog stays open so the user can retry.
                _App.AddErrorLog(ex.Message,
                                 "NORNERIO.MultiBaseCS.Forms", "frmCreateDataBase", "FormFooter_OKButtonClick")
                If NeueDatenbank AndAlso Datenbank IsNot Nothing Then
                    Try
                        Datenbank.Drop()
                    Catch DropEx As Exception
                        _App.AddErrorLog(DropEx.Message,
                                         "NORNERIO.MultiBaseCS.Forms", "frmCreateDataBase", "FormFooter_OKButtonClick (Drop)")
                    End Try
                End If
                UseWaitCursor = False
                Me.Cursor = Cursors.Default
                clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank nicht angelegt", "Die Datenbank konnte nicht angelegt werden." & vbNewLine & vbNewLine &
                                       ex.Message, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                UseWaitCursor = False
                Me.Cursor = Cursors.Default
                FormFooter.Enabled = True
            End Try

            ' Checked after Finally has restored the UI; the dialog closes with OK, then the
            ' success message is shown with this form as owner.
            If Erfolgreich Then
                DialogResult = DialogResult.OK
                Me.Close()

                NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me, "MultiBaseCS", "MultiBaseCS-Datenbank erfolgreich angelegt", TaskDialogIcon.Information,
                                     "Die neue MultiBaseCS-Datenbank [" & Projektname & "] wurde erfolgreich angelegt. ", TaskDialogCommonButtons.Ok, "", 210,
                                     "Sie können sich nun mit dieser MultiBaseCS-Datenbank verbinden.", TaskDialogIcon.Warning)
            End If
        End Sub
        Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
            _App.System.ShowHelp(clsEnums.eHelpContext.SQL_Server_MultiBaseCS_Datenbank_anlegen, "")
        End Sub
        Private Sub frmCreateDataBase_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
            _App.System.ShowHelp(clsEnums.eHelpContext.SQL_Server_MultiBaseCS_Datenbank_anlegen, "")
            ' Cancelling stops the form's default help behaviour after the help topic has been
            ' opened.
            e.Cancel = True
        End Sub

        ''' <summary>
        ''' Keeps the name and path preview in step with each edit of the project name.
        ''' </summary>
        Private Sub txtProjektName_ValueChanged(Sender As Object) Handles txtProjektName.ValueChanged
            RefreshData()
        End Sub
        Private Sub txtProjektName_Validating(sender As Object, e As CancelEventArgs) Handles txtProjektName.Validating
            RefreshData()
        End Sub

        ''' <summary>
        ''' Calls the condition up to 120 times with 500 ms pauses (about 60 seconds), returning
        ''' True at the first success, then checks once more after the last pause.
        ''' </summary>
        Private Shared Function WarteBis(Bedingung As Func(Of Boolean)) As Boolean
            For I = 1 To 120
                If Bedingung.Invoke Then
                    Return True
                End If
                Thread.Sleep(500)
            Next

            Return Bedingung.Invoke
        End Function
        ''' <summary>
        ''' Returns the data directory for the current database type or "" on failure, with the
        ''' exception text passed back in Fehler; a success is cached until DataBaseType changes.
        ''' </summary>
        Private Function DatenbankVerzeichnis(ByRef Fehler As String) As String
            Fehler = ""
            If _DatenbankVerzeichnis IsNot Nothing Then
                Return _DatenbankVerzeichnis
            End If

            Dim Verzeichnis As String = ""
            Try
                Select Case DataBaseType
                    Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                        ' The LocalDB directory comes from the application's version settings,
                        ' while the full server reports its master database directory.
                        Verzeichnis = _App.Version.LocalDBPath
                    Case clsEnums.eCreateDataBaseType.SQLServer
                        Verzeichnis = SQL_Server.MasterDBPath
                End Select
            Catch ex As Exception
                Fehler = ex.Message
                _App.AddErrorLog(ex.Message,
                                 "NORNERIO.MultiBaseCS.Forms", "frmCreateDataBase", "DatenbankVerzeichnis")
                Return ""
            End Try
            ' The trailing backslash is removed because every caller appends "\" and the file name
            ' itself, e.g. "C:\Data\" becomes "C:\Data".
            If Verzeichnis.EndsWith("\") Then Verzeichnis = Verzeichnis.Substring(0, Verzeichnis.Length - 1)
            _DatenbankVerzeichnis = Verzeichnis

            Return Verzeichnis
        End Function

        ''' <summary>
        ''' Updates the title for the current database type and previews the resulting database name
        ''' and .mdf path; both previews are cleared first, so an invalid name leaves them empty.
        ''' </summary>
        Private Sub RefreshData()
            Dim DatenbankVerzeichnis As String = ""
            Dim Fehler As String = ""

            Select Case DataBaseType
                Case clsEnums.eCreateDataBaseType.SQLExpressLocalDB
                    Root.Text = "Neue MultiBaseCS Datenbank anlegen (LocalDB)"

                Case clsEnums.eCreateDataBaseType.SQLServer
                    Root.Text = "Neue MultiBaseCS Datenbank anlegen"
            End Select

            Dim Projektname As String = txtProjektName.Value.Trim
            txtDataBaseName.Value = ""
            txtDataBasePath.Value = ""

            If Projektname = "" Then Exit Sub

            ' Same rules as the OK button except the maximum length, so an over-long name still
            ' shows a preview and is rejected only on OK.
            If Projektname.Length < 3 Then Exit Sub
            Projektname = Projektname.Replace(" ", "_")
            Dim NamePruefung As Match = Regex.Match(Projektname, "^[A-Z0-9_]+$", RegexOptions.IgnoreCase)
            If Not NamePruefung.Success Then Exit Sub
            Projektname = "MultiBaseCS_" & Projektname
            txtDataBaseName.Value = Projektname

            ' Can contact the server on the first valid name if the directory is not cached yet;
            ' on failure only the path preview stays empty.
            DatenbankVerzeichnis = Me.DatenbankVerzeichnis(Fehler)
            If DatenbankVerzeichnis = "" Then Exit Sub
            txtDataBasePath.Value = DatenbankVerzeichnis & "\" & Projektname & ".mdf"
        End Sub
    End Class
End Namespace
