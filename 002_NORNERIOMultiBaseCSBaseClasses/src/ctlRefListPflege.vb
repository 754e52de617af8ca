' Settings page for maintaining reference lists. It loads the reference database connection and
' the choice between the standard database and a connection string into its controls. It also lets
' the user pick a connection file, check the chosen database, reimport reference data, and see the
' account's edit rights. The Application property must be assigned first, because it creates the
' options object that the other members read and write. LoadData fills the controls while _NoToDo
' is raised. User edits then set _HasChanged and update the options, and Store writes them back
' only when something changed.
Imports System.IO
Imports System.Text

Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

Public Class ctlRefListPflege

    ''' <summary>
    ''' Created on the first assignment of Application and holds the values that Store persists.
    ''' </summary>
    Private _Options As clsRefListPflege = Nothing
    Private _App As clsApplication = Nothing
    Private _ConnectionFile As String = ""

    ''' <summary>
    ''' Set only by the change handlers on a user edit; Store writes the options only when this is
    ''' True.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' While True, the ValueChanged and CheckedChanged handlers return at once, so filling the
    ''' controls from code is not taken as a user edit.
    ''' </summary>
    Private _NoToDo As Boolean = False

    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(Value As clsApplication)
            _App = Value
            ' The first assignment creates the options; later assignments only rebind them, so
            ' values already edited in the options object are kept.
            If _Options Is Nothing Then
                _Options = New clsRefListPflege(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lblLoginResult.Text = ""
    End Sub


    Public Sub Store()
        ' Without an edit nothing is written; with one, _Options must already exist, which
        ' requires Application to have been set.
        If _HasChanged Then
            _Options.Store()
        End If
    End Sub

    Public Sub LoadData()
        ReadSettings()
    End Sub

    Private Sub ReadSettings()

        _NoToDo = True
        ' The dirty state is saved here and restored at the end, so that loading leaves it as it
        ' was before.
        Dim LastTimeChanged As Boolean = _HasChanged

        ' Load LoginData from DB
        Application.Parameter.ReadParameters()

        ' UDL-Data
        Dim udlData As New NORNERIO.Standard.Components.clsUDLData
        txtReferenzdatenbankConnectionString.Value = ""
        txtReferenzdatenbankConnectionString.Tag = ""
        ' A blank stored connection leaves both the shown text and the Tag empty.
        If Application.Parameter.ConnectionStringReferenz.Value.Trim <> "" Then
            udlData.FromConnectionString(Application.Parameter.ConnectionStringReferenz.Value)
            ' Value gets the form returned with the second flag True, while Tag keeps the form
            ' returned with it False; Tag is the one later passed to the database calls and stored
            ' in the options.
            txtReferenzdatenbankConnectionString.Value = udlData.ConnectionString(False, True)
            txtReferenzdatenbankConnectionString.Tag = udlData.ConnectionString(False, False)
        End If
        ' The two option buttons are set as complements of the single stored flag.
        optReferenzdatenbankUseUDL.Checked = _Options.UseConnectionStringDataBase
        optReferenzdatenbankUseLocal.Checked = Not _Options.UseConnectionStringDataBase

        ' Test LoginData
        CheckLoginData()

        _HasChanged = LastTimeChanged
        _NoToDo = False
    End Sub


    ' Folder of the connection file last chosen on this page; the text box holds a connection string.
    Private _LastFolder As String = ""

    Private Sub txtReferenzdatenbankConnectionString_UDL_ButtonClick() Handles txtReferenzdatenbankConnectionString.ButtonClick
        Dim ExplorerDialog As OpenFileDialog = Nothing
        Dim FileName As String = ""
        Dim udlData As clsUDLData
        ' The source of the stored connection decides whether it may be changed here; connections
        ' defined in the ini file or the database only produce a warning.
        Select Case Application.Parameter.ConnectionStringReferenz.SourceType
            Case clsApplication_Parameter.eApplicationParameterType.IniFileAdminValue
                MessageBox.Show("Die Datenbankverbindung wird durch Einstellungen in der Ini-Datei festgelegt." + vbNewLine + vbNewLine + "Sie können diese Einstellung hier nicht verändern.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case clsApplication_Parameter.eApplicationParameterType.ParameterValue
                MessageBox.Show("Die Datenbankverbindung wird durch Einstellungen in der Datenbank festgelegt." + vbNewLine + vbNewLine + "Sie können diese Einstellung hier nicht verändern.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                ExplorerDialog = New OpenFileDialog
                With ExplorerDialog
                    ' The remembered folder is used only if it is non-blank and still exists;
                    ' otherwise the dialog keeps its default start folder.
                    If _LastFolder.Trim <> "" Then
                        If System.IO.Directory.Exists(_LastFolder) Then
                            .InitialDirectory = _LastFolder
                        End If
                    End If
                    .Filter = "Microsoft Data Link Datei|*.udl|Connection-String Datei|*.ConnectionString|Alle unterstützen Dateien|*.udl;*.ConnectionString"
                    ' Index 3 selects the combined filter, so both file types are listed at once.
                    .FilterIndex = 3
                    .Title = "Verbindungsdatei zur Referenzdatenbank auswählen"
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        FileName = .FileName
                        If FileName.Trim = "" Then Exit Sub
                        ' udl-Datei wird ausgewählt
                    Else
                        Exit Sub
                    End If
                End With
                ' A cancelled dialog, a blank name or a file that no longer exists leaves the
                ' current connection unchanged.
                If Not File.Exists(FileName) Then Exit Sub
                _LastFolder = System.IO.Path.GetDirectoryName(FileName)
                ' -----------------------------------------

                udlData = New NORNERIO.Standard.Components.clsUDLData
                udlData.FromUDLFile(FileName)
                ' Tag is set before Value because setting Value raises ValueChanged, which copies
                ' Tag into the options; in the reverse order the previous connection would be
                ' stored.
                txtReferenzdatenbankConnectionString.Tag = udlData.ConnectionString(False, False)
                txtReferenzdatenbankConnectionString.Value = udlData.ConnectionString(False, True)

        End Select
    End Sub

    Private Sub CheckDataBase()
        Dim Editor As New clsReferenzEditor(_App)
        ' The option buttons choose which connection the editor opens; each failure resets the
        ' cursor, warns the user and stops before the later checks.
        If optReferenzdatenbankUseLocal.Checked Then
            ' Standard-Datenbank verwendet
            If Not Editor.DataBase_SetDataBaseStandard() Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                MessageBox.Show("Es konnte keine Verbindung mit der ausgewählten Datenbank hergestellt werden." + vbNewLine + vbNewLine + "Bitte wählen Sie eine andere Datenbank aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Else
            ' Benutzer-Datenbank
            If Not Editor.DataBase_SetDataBasePath(txtReferenzdatenbankConnectionString.Tag) Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                MessageBox.Show("Es konnte keine Verbindung mit der ausgewählten Datenbank hergestellt werden." + vbNewLine + vbNewLine + "Bitte wählen Sie eine andere Datenbank aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        ' The database must be recognised as a reference database before its table structure is
        ' checked.
        If Not Editor.DataBase_IsReferenzDB Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            MessageBox.Show("Die ausgewählte Datenbank ist keine MultiBaseCS Referenz-Datenbank." + vbNewLine + vbNewLine + "Bitte wählen Sie eine andere Datenbank aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' DB-Struktur prüfen
        Dim CreationResult As Boolean = True
        ' The structure is checked and created only when the editor reports it necessary;
        ' otherwise the user is just told it is already complete.
        If Editor.DataBase_MustCheckDataBaseStructure Then
            _App.BusyStart("CheckReferenzDataBase")
            CreationResult = Editor.DataBase_CheckDataBaseStructure
            If Not CreationResult Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                MessageBox.Show("Die notwendige Tabellenstruktur konnte in der ausgewählten Datenbank nicht erzeugt werden." + vbNewLine + vbNewLine + "Bitte wählen Sie eine andere Datenbank aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Die erforderliche Datenbankstruktur wurde erstellt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("Die ausgewählte MultiBaseCS Referenz-Datenbank besitzt die erforderliche Datenbankstruktur.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        _App.BusyEnd("CheckReferenzDataBase")
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtReferenzdatenbankConnectionString_ValueChanged(Sender As Object) Handles txtReferenzdatenbankConnectionString.ValueChanged
        ' Suppressed while ReadSettings fills the field.
        If _NoToDo Then Exit Sub
        ' Any new connection switches to connection-string mode, which also raises CheckedChanged
        ' and records that choice in the options.
        optReferenzdatenbankUseUDL.Checked = True
        _HasChanged = True
        _Options.ConnectionStringReferenz = txtReferenzdatenbankConnectionString.Tag
    End Sub

    Private Sub cmdCheckLoginData_Click(sender As Object, e As EventArgs)
        CheckLoginData()
    End Sub

    Private Sub CheckLoginData()

        Dim LoginResult As New StringBuilder
        ' Without a user name the server is not queried at all.
        If Application.AuthServer_UserName.Trim = "" Then
            lblLoginResult.Text = "Es wurden kein MultiBaseCS-Benutzerkonto angegeben."
            Exit Sub
        End If

        If Not Application.NetObjects.Referenz.IsUser Then
            lblLoginResult.Text = "Ihr MultiBaseCS-Benutzerkonto besitzt keine Berechtigung für die MultiBaseCS-Referenzlistenpflege" + vbNewLine + "oder die Zugangsdaten sind nicht gültig."
            Exit Sub
        End If

        ' The first matching right picks the mode: administrator before editing of Arten before
        ' editing of Steckbrief data only.
        If Application.NetObjects.Referenz.IsAdmin Then
            LoginResult.Append("Benutzermodus: Administrator" & vbNewLine & vbNewLine)
        ElseIf Application.NetObjects.Referenz.IsAllowEditArten Then
            LoginResult.Append("Benutzermodus: Bearbeiter (Artdaten und Steckbriefdaten)" & vbNewLine & vbNewLine)
        Else
            LoginResult.Append("Benutzermodus: Bearbeiter (nur Steckbriefdaten)" & vbNewLine & vbNewLine)
        End If


        Dim Kat = Application.NetObjects.Referenz.GetCanEditKategories
        ' Each count line appears only when its count is above zero. For example, 3 categories, 0
        ' Artengruppen and 2 Biotop lists give the mode line, a blank line, then "Kategorien: 3"
        ' and "Biotoplisten: 2".
        If Kat.Count > 0 Then LoginResult.Append("Kategorien: " + Kat.Count.ToString + vbNewLine)
        Kat = Application.NetObjects.Referenz.GetCanEditArtengruppen
        If Kat.Count > 0 Then LoginResult.Append("Artengruppen: " + Kat.Count.ToString + vbNewLine)
        Dim _Tables As New clsTables()
        ' Only the tables in EditReferenceTables are checked for edit rights.
        Dim Tables = Application.NetObjects.Referenz.GetCanEditRefTables(_Tables.EditReferenceTables)
        If Tables.Count > 0 Then LoginResult.Append("Referenztabellen: " + Tables.Count.ToString + vbNewLine)
        Kat = Application.NetObjects.Referenz.GetCanEditUserRefLists
        If Kat.Count > 0 Then LoginResult.Append("Benutzer-Referenzlisten: " + Kat.Count.ToString + vbNewLine)
        Kat = Application.NetObjects.Referenz.GetCanEditBiotopLists
        If Kat.Count > 0 Then LoginResult.Append("Biotoplisten: " + Kat.Count.ToString + vbNewLine)

        lblLoginResult.Text = LoginResult.ToString()
    End Sub

    Private Sub optReferenzdatenbankUseLocal_CheckedChanged(sender As Object, e As EventArgs) Handles optReferenzdatenbankUseLocal.CheckedChanged, optReferenzdatenbankUseUDL.CheckedChanged
        ' Both option buttons share this handler, and it can fire before Application has created
        ' the options, so it returns early in that case.
        If _Options Is Nothing Then Exit Sub
        If _NoToDo Then Exit Sub
        _HasChanged = True
        ' The flag is read from the connection-string button, so both buttons firing on one switch
        ' store the same value.
        _Options.UseConnectionStringDataBase = optReferenzdatenbankUseUDL.Checked
    End Sub

    Private Sub cmdCheckDataBase_Click(sender As Object, e As EventArgs) Handles cmdCheckDataBase.Click
        CheckDataBase()
    End Sub

    Private Sub cmdReloadRefLists_Click(sender As Object, e As EventArgs) Handles cmdReloadRefLists.Click
        ' The standard database is imported through a fixed connection string that includes this
        ' machine's name; otherwise the Tag form of the chosen connection is used.
        If optReferenzdatenbankUseLocal.Checked Then
            ' Standard-Datenbank
            _App.DoImportReferenzData("Provider=SQLOLEDB.1;Password=<password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=MultiBaseCS_Referenz;Data Source=" & System.Environment.MachineName & "\MULTIBASECS")
        Else
            ' Benutzer-Datenbank
            _App.DoImportReferenzData(txtReferenzdatenbankConnectionString.Tag)
        End If
    End Sub
End Class
