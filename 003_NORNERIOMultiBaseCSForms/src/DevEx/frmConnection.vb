' Lets the user choose a database connection, either from a list of connection strings gathered
' when the dialog opens or from a connection file on disk. The caller reads the result through the
' read-only properties after the dialog closes with OK. The constructor runs Init, which fills a
' sorted display-text-to-connection-string map from the INI data, a local named SQL Server
' instance (through a query and through SMO) and .mdf files under the local database folder, then
' binds that map to the lookup editor. The radio group switches between list mode and file mode,
' and RefreshData shows the matching editor and restores the last value from the registry.
' DoOKClick validates the choice and writes the mode and the last selection back to the registry
' under cRegistryName.
Namespace DevEx
Public Class frmConnection

    ''' <summary>
    ''' Registry section, under the application title, that every Get34uFormSetting and
    ''' Save34uFormSetting call in this form uses, so the remembered type, last file and last
    ''' connection string all sit in one place.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmConnection"
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' When True, the options layout is shown and the form is taller. It starts False, so the
    ''' dialog opens collapsed.
    ''' </summary>
    Private _WeitereEinstellungen As Boolean
    ''' <summary>
    ''' Maps the display text shown in the lookup to its connection string. Because the list is
    ''' keyed, adding a display text that is already present throws, which is why the LocalDB loop
    ''' checks ContainsKey first. Because it is sorted, the entries come out in key order.
    ''' </summary>
    Private _SortedList As SortedList(Of String, String)

    Public ReadOnly Property ConnectionType As BaseClasses.clsEnums.eConnectionType
        Get
            ' Index 1 is file mode, and any other index means a connection string from the list.
            ' In file mode the extension decides: "db.PostgreSQL" lowercases to ".postgresql" and
            ' yields UDLFile, while "db.mbcs" falls through to File.
            If rgConnectionType.SelectedIndex = 1 Then
                Dim strExt As String = IO.Path.GetExtension(Filename).Trim.ToLower
                If strExt = ".udl".ToLower OrElse strExt = ".PostgreSQL".ToLower OrElse strExt = ".ConnectionString".ToLower Then
                    Return BaseClasses.clsEnums.eConnectionType.UDLFile
                Else
                    Return BaseClasses.clsEnums.eConnectionType.File
                End If
            Else
                Return BaseClasses.clsEnums.eConnectionType.ConnectionString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read by the caller after the dialog closes. This form never writes the checkbox state to the
    ''' registry.
    ''' </summary>
    Public ReadOnly Property IsEnableTraceLog As Boolean
        Get
            Return chkUseTraceLogs.Checked
        End Get
    End Property

    Public Property CommandTimeOut As Integer
        Get
            ' CInt converts the value of the selected item. Init fills the items 30 to 1000 and
            ' preselects 300.
            Return CInt(cboCommandTimeOut.Value)
        End Get
        Set(value As Integer)
            cboCommandTimeOut.Value = value
        End Set
    End Property

    Public ReadOnly Property Filename As String
        Get
            ' This is the raw editor value and may be empty or point to a missing file, so
            ' DoOKClick checks both cases before closing with OK.
            Return txtFileName.Value
        End Get
    End Property

    Public ReadOnly Property ConnectionString As String
        Get
            Dim strRetVal As String = ""
            ' EditValue is the ValueMember of the chosen row, that is the connection string from
            ' _SortedList, or Nothing when no row is chosen. A blank value returns "" without
            ' reaching ConnectionString_Decrypt, so DoOKClick's empty check sees "".
            If txtConnectionFilter.EditValue Is Nothing Then
                strRetVal = ""
            Else
                strRetVal = txtConnectionFilter.EditValue.ToString
            End If
            If strRetVal.Trim = "" Then Return ""
            strRetVal = _App.NetObjects.Access.ConnectionString_Decrypt(strRetVal)
            Return strRetVal
        End Get
    End Property

    Public Sub New(Application As BaseClasses.clsApplication)
        ' The map is created before Init because Init clears and fills it. _App must be set before
        ' Init because Init reads the INI data, the registry and the main window through it.
        _SortedList = New SortedList(Of String, String)
        InitializeComponent()
        _App = Application
        Init()
    End Sub

    ''' <summary>
    ''' Called from RefreshData on every mode change, so the two state-dependent texts (the checkbox
    ''' action and the radio selection) reflect the state at that moment. Nothing else in this form
    ''' updates them.
    ''' </summary>
    Private Sub SetAccessibleProperties()
        Me.AccessibleDefaultActionDescription = "Bestätigung Datenbankverbindung"
        Me.AccessibleDescription = "Legt die gewünschte Datenbankverbindung fest"
        Me.AccessibleName = "Datenbankverbindungsdialog"
        Me.AccessibleRole = AccessibleRole.Window

        Me.chkUseTraceLogs.AccessibleDefaultActionDescription = IIf(chkUseTraceLogs.Checked, "Deaktivieren", "Aktivieren")
        Me.chkUseTraceLogs.AccessibleDescription = "Legt fest, ob Anwendungsereignisse protokolliert werden sollen"
        Me.chkUseTraceLogs.AccessibleName = "Anwendungsereignisse protokollieren"
        Me.chkUseTraceLogs.AccessibleRole = AccessibleRole.CheckButton

        Me.layoutControl_DB.AccessibleDefaultActionDescription = "Optionen umschalten"
        Me.layoutControl_DB.AccessibleDescription = "Enthält Optionen zur Auswahl von Datenbankverbindungstypen"
        Me.layoutControl_DB.AccessibleName = "Auswahl Datenbankverbindungstyp"
        Me.layoutControl_DB.AccessibleRole = AccessibleRole.Grouping

        Me.rgConnectionType.AccessibleDefaultActionDescription = IIf(rgConnectionType.SelectedIndex = 0, "Server ausgewählt", "Datei ausgewählt")
        Me.rgConnectionType.AccessibleDescription = "Option zur Auswahl von Verbindungstypen"
        Me.rgConnectionType.AccessibleName = "Verbindungstyp Auswahl"
        Me.rgConnectionType.AccessibleRole = AccessibleRole.RadioButton

        Me.txtFileName.AccessibleDefaultActionDescription = "Dateidialog öffnen"
        Me.txtFileName.AccessibleDescription = "Textfeld zur Auswahl von Dateidatenbanken"
        Me.txtFileName.AccessibleName = "Auswahl Dateidatenbank"
        Me.txtFileName.AccessibleRole = AccessibleRole.Text

        Me.txtConnectionFilter.AccessibleDefaultActionDescription = "Serverdatenbank auswählen"
        Me.txtConnectionFilter.AccessibleDescription = "Liste zur Auswahl von Serverdatenbanken"
        Me.txtConnectionFilter.AccessibleName = "Auswahl Serverdatenbank"
        Me.txtConnectionFilter.AccessibleRole = AccessibleRole.DropList

        Me.cmdToggle.AccessibleDefaultActionDescription = "Dialogansicht umschalten"
        Me.cmdToggle.AccessibleDescription = "Zeigt mehr oder weniger Einstellungen in diesem Dialog an"
        Me.cmdToggle.AccessibleName = "Weitere Einstellungen"
        Me.cmdToggle.AccessibleRole = AccessibleRole.CheckButton

        Me.cmdHilfe.AccessibleDefaultActionDescription = "Online-Hilfe öffnen"
        Me.cmdHilfe.AccessibleDescription = "Öffnet die kontextbezogene Online-Hilfe"
        Me.cmdHilfe.AccessibleName = "Hilfe"
        Me.cmdHilfe.AccessibleRole = AccessibleRole.PushButton

        Me.cmdOK.AccessibleDefaultActionDescription = "Dialog bestätigen"
        Me.cmdOK.AccessibleDescription = "Bestätigt die gewählten Verbindungseigenschaften"
        Me.cmdOK.AccessibleName = "OK"
        Me.cmdOK.AccessibleRole = AccessibleRole.PushButton

        Me.cmdCancel.AccessibleDefaultActionDescription = "Dialog abbrechen"
        Me.cmdCancel.AccessibleDescription = "Schließt den Dialog"
        Me.cmdCancel.AccessibleName = "Abbrechen"
        Me.cmdCancel.AccessibleRole = AccessibleRole.PushButton

        Me.cboCommandTimeOut.AccessibleDefaultActionDescription = "Wert auswählen"
        Me.cboCommandTimeOut.AccessibleDescription = "Legt die Zeitdauer für Zeitüberschreitungen von SQL Befehlen fest"
        Me.cboCommandTimeOut.AccessibleName = "Command-TimeOut"
        Me.cboCommandTimeOut.AccessibleRole = AccessibleRole.ComboBox
    End Sub

    Private Sub Init()
        Dim Entry As New NORNERIO.Standard.Components.clsUDLData
        Dim iImage As Image = Nothing

        ' Owning the dialog by the main window keeps it above that window and out of the taskbar
        ' list.
        Me.ShowInTaskbar = False
        Me.Owner = CType(_App.System.MainWindow, Form)

        ' Each item carries an integer value with matching text. The preselection is assigned as
        ' the string "300", and CommandTimeOut turns the value back into an Integer with CInt.
        With Me.cboCommandTimeOut
            .Clear()
            .AddItem(30, "30")
            .AddItem(50, "50")
            .AddItem(100, "100")
            .AddItem(200, "200")
            .AddItem(300, "300")
            .AddItem(500, "500")
            .AddItem(1000, "1000")
            .Value = "300"
        End With

        ' Applies the collapsed size first, since _WeitereEinstellungen is still False at this
        ' point.
        CheckFormSettings()

        Dim blnDBInstalled As Boolean = False
        Dim blnSQLRunning As Boolean = True
        Dim strServiceName As String = ""

        Dim dt As New DataTable()
        dt.Columns.Add("DisplayMember", GetType(String))
        dt.Columns.Add("ValueMember", GetType(String))
        Dim ColumnsDispaly As List(Of String) = New List(Of String)
        ColumnsDispaly.Add("DisplayMember")
        ' dt receives one row per map entry at the end of Init, so the rows keep the map's key
        ' order.
        _SortedList.Clear()

        ' The radio group stays disabled unless some source below adds an entry. Every successful
        ' Add re-enables it, and the fixed standard LocalDB entry enables it whenever the local
        ' database folder exists.
        rgConnectionType.Enabled = False
        txtConnectionFilter.Visible = True

        'Standards-DB aus der INI-Datei laden
        If _App.Version.INIFileData.Default_ConnectionString_DataBase.Trim <> "" Then
            ' Entry.DBMS only selects an icon into iImage. The entry itself is added under one
            ' fixed display key whatever the DBMS is, with the trimmed default string as its
            ' value.
            Entry.FromConnectionString(_App.Version.INIFileData.Default_ConnectionString_DataBase.Trim)
            Select Case Entry.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    iImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.myMDB_Image)

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    iImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.myACCDB_Image)

                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    iImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SQLServerDB2_Image)

                Case Else
                    iImage = Nothing
            End Select

            _SortedList.Add("Standard Datenbank (INI-Datei)", _App.Version.INIFileData.Default_ConnectionString_DataBase.Trim)

            rgConnectionType.Enabled = True
        End If

        'Connection Strgings aus der INI-Datei laden
        If _App.Version.INIFileData.ConnectionStrings.Count > 0 Then
            For Each strEntryName As String In _App.Version.INIFileData.ConnectionStrings.Keys
                ' Entries with a blank connection string or a blank name are skipped. The key is
                ' the entry name plus " (INI-Datei)", so "Archiv" becomes "Archiv (INI-Datei)".
                ' The stored value is the untrimmed string, even though the DBMS check used the
                ' trimmed one.
                If _App.Version.INIFileData.ConnectionStrings(strEntryName).ConnectionString.Trim = "" Then
                    Continue For
                End If
                If strEntryName.Trim = "" Then Continue For

                Entry.FromConnectionString(_App.Version.INIFileData.ConnectionStrings(strEntryName).ConnectionString.Trim)
                Select Case Entry.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                        iImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.myMDB_Image)

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                        iImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.myACCDB_Image)

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        iImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SQLServerDB2_Image)

                    Case Else
                        iImage = Nothing
                End Select

                _SortedList.Add(strEntryName & " (INI-Datei)", _App.Version.INIFileData.ConnectionStrings(strEntryName).ConnectionString)

            Next

            rgConnectionType.Enabled = True
        End If

        Dim services As ServiceProcess.ServiceController() = {}
        Try : services = ServiceProcess.ServiceController.GetServices() : Catch ex As NotImplementedException : End Try ' Mono on Linux lists no Windows services.
        For Each scTemp As ServiceProcess.ServiceController In services

            ' Both sides are trimmed and uppercased, so the display-name match ignores case and
            ' surrounding blanks. The first match ends the loop.
            If scTemp.DisplayName.Trim.ToUpper = "SQL Server (MultiBaseCS)".Trim.ToUpper Then
                strServiceName = scTemp.ServiceName
                blnDBInstalled = True

                Select Case scTemp.Status
                    ' Stopped, paused and both pending-stop and pending-pause states count as not
                    ' running. Running and the start or continue pending states leave
                    ' blnSQLRunning True.
                    Case ServiceProcess.ServiceControllerStatus.Stopped, ServiceProcess.ServiceControllerStatus.StopPending,
 ServiceProcess.ServiceControllerStatus.PausePending, ServiceProcess.ServiceControllerStatus.Paused
                        blnSQLRunning = False
                End Select

                Exit For
            End If

        Next

        Dim blnConnectionLocalMultiBaseCSPublic As Boolean = False
        If blnDBInstalled Then
            ' The user is asked only when the service was found and is not running. Declining
            ' still goes on to the connection attempts below, and any exception there is swallowed
            ' by their Catch blocks.
            If blnSQLRunning = False AndAlso MessageBox.Show("Der Dienst «SQL Server (MultiBaseCS)» wird derzeit nicht ausgeführt." & vbNewLine & vbNewLine & "Möchten Sie, dass MultiBaseCS versucht, den Dienst zu starten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                NORNERIO.Standard.Components.clsGlobalFunctions.StartService(strServiceName)
            End If

            ' Connect Timeout=5 limits how long an unreachable instance can delay the dialog at
            ' login. The command itself gets 10 seconds below.
            Dim connStr As String = $"Data Source={Environment.MachineName}\MultiBaseCS;User ID=MultiBaseCS_HomeUser;Password=<password>;Connect Timeout=5"
            ' The query builds one "SELECT N'[name]' AS DbName WHERE EXISTS(...) UNION ALL "
            ' fragment per online (state = 0) user database (database_id > 4 skips the four system
            ' databases), and the EXISTS keeps only databases that hold the marker table. LEN
            ' ignores the trailing blank, so cutting 10 characters removes exactly " UNION ALL".
            ' With no candidate database, @sql stays empty, nothing runs and no rows come back.
            Dim query As String = "DECLARE @sql NVARCHAR(MAX) = N'';SELECT @sql += 'SELECT N''' + QUOTENAME(name) + ''' AS DbName WHERE EXISTS(SELECT 1 FROM ' + QUOTENAME(name) + '.sys.tables t WHERE t.name = ''MultiBaseCS'') UNION ALL ' FROM sys.databases WHERE state = 0 AND database_id > 4; IF LEN(@sql) > 0 BEGIN SET @sql = LEFT(@sql, LEN(@sql)-10); EXEC sp_executesql @sql END"
            Dim UsableDB As String = ""
            Try
                Using conn As New SqlClient.SqlConnection(connStr)
                    conn.Open()
                    Using cmd As New SqlClient.SqlCommand(query, conn)
                        cmd.CommandTimeout = 10
                        Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                            While reader.Read()
                                ' QUOTENAME wrapped each name in brackets, which are stripped
                                ' here. For example, "[Birds]" becomes "Birds" and is listed as
                                ' "Birds (Lokaler SQL-Server)" with Initial Catalog=Birds.
                                UsableDB = reader.GetString(0).Replace("[", "").Replace("]", "")
                                _SortedList.Add(UsableDB & " (Lokaler SQL-Server)",
                                              $"Provider=SQLOLEDB.1;Password=<password>;User ID=MultiBaseCS_HomeUser;Initial Catalog={UsableDB};Data Source=Localhost\MultiBaseCS")

                                rgConnectionType.Enabled = True
                            End While
                        End Using
                    End Using
                End Using
                ' Set only when connecting, running the query and reading all succeeded. Any
                ' exception skips this line and is swallowed, which lets the second SMO pass below
                ' run.
                blnConnectionLocalMultiBaseCSPublic = True
            Catch ex As Exception
            End Try


            Try
                ' This SMO pass uses SQL authentication with a fixed login to list every database
                ' on the same instance. It looks only at accessible, named databases that contain
                ' the marker table, and only two database names, each holding its own matching
                ' table, get a fixed display key.
                Dim srv As Microsoft.SqlServer.Management.Smo.Server = New Microsoft.SqlServer.Management.Smo.Server(Environment.MachineName & "\MultiBaseCS")
                With srv
                    .ConnectionContext.LoginSecure = False
                    .ConnectionContext.Login = "sa"
                    .ConnectionContext.Password = "<password>"
                End With

                Dim db As Microsoft.SqlServer.Management.Smo.Database
                For Each db In srv.Databases

                    'den zugriff prüfen
                    If Not db.IsAccessible Then Continue For
                    If db.Name.Trim = "" Then Continue For

                    If db.Tables.Contains("MultiBaseCS") Then
                        ' VB's And evaluates both sides, so the Contains lookup runs even when the
                        ' name does not match. Databases that have the marker table but other
                        ' names add nothing and only enable the radio group.
                        If db.Tables.Contains("MultiBaseCS_Home") And db.Name.Trim = "MultiBaseCS_Home" Then
                            _SortedList.Add("MultiBaseCS Home-Datenbank (Lokaler SQL-Server)",
                                        "Provider=SQLOLEDB.1;Password=<password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & db.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                            rgConnectionType.Enabled = True
                        ElseIf db.Tables.Contains("MultiBaseCS_BirdBaseBeringer") And db.Name.Trim = "MultiBaseCS_BirdBaseBeringer" Then
                            _SortedList.Add("MultiBaseCS BirdBase-Beringer-Datenbank (Lokaler SQL-Server)",
                                        "Provider=SQLOLEDB.1;Password=<password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & db.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                            rgConnectionType.Enabled = True
                        Else
                            rgConnectionType.Enabled = True
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            ' Repeats the enumeration above, but only when the query block did not complete. Any
            ' exception, including one from adding a key that is already present, ends it
            ' silently.
            If blnConnectionLocalMultiBaseCSPublic = False Then
                Try
                    Dim srv As Microsoft.SqlServer.Management.Smo.Server = New Microsoft.SqlServer.Management.Smo.Server(Environment.MachineName & "\MultiBaseCS")
                    With srv
                        .ConnectionContext.LoginSecure = False
                        .ConnectionContext.Login = "sa"
                        .ConnectionContext.Password = "<password>"
                    End With

                    Dim db As Microsoft.SqlServer.Management.Smo.Database
                    For Each db In srv.Databases

                        'den zugriff prüfen
                        If Not db.IsAccessible Then Continue For
                        If db.Name.Trim = "" Then Continue For

                        If db.Tables.Contains("MultiBaseCS") Then
                            If db.Tables.Contains("MultiBaseCS_Home") And db.Name.Trim = "MultiBaseCS_Home" Then
                                _SortedList.Add("MultiBaseCS Home-Datenbank (Lokaler SQL-Server)",
                                            "Provider=SQLOLEDB.1;Password=<password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & db.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                                rgConnectionType.Enabled = True
                            ElseIf db.Tables.Contains("MultiBaseCS_BirdBaseBeringer") And db.Name.Trim = "MultiBaseCS_BirdBaseBeringer" Then
                                _SortedList.Add("MultiBaseCS BirdBase-Beringer-Datenbank (Lokaler SQL-Server)",
                                            "Provider=SQLOLEDB.1;Password=<password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & db.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                                rgConnectionType.Enabled = True
                            Else
                                rgConnectionType.Enabled = True
                            End If
                        End If
                    Next
                    blnConnectionLocalMultiBaseCSPublic = True
                Catch ex As Exception
                End Try
            End If

        End If

        Dim strAppPath As String = _App.Version.LocalDBPath
        ' A trailing separator is removed so that the fixed standard path below joins with exactly
        ' one "\".
        If strAppPath.EndsWith("\") Then strAppPath = strAppPath.Substring(0, strAppPath.Length - 1)
        ' Mono maps backslashes (MONO_IOMAP) in Directory.Exists but not in DirectoryInfo.GetFiles.
        strAppPath = strAppPath.Replace("\"c, IO.Path.DirectorySeparatorChar)

        'LocalDB
        If IO.Directory.Exists(strAppPath) Then
            ' The search includes subfolders. The file name without extension becomes both the
            ' display key and Initial Catalog, for example "Sub\Voegel.mdf" gives "Voegel
            ' (LocalDB)". Two files with the same name in different folders give the same key, and
            ' only the first one found is listed.
            Dim FileSearch As New NORNERIO.Standard.BaseClasses.clsFileSearch(strAppPath, "*.mdf", "*")
            FileSearch.IsSearchInSubDirectorys = True
            FileSearch.Search(New System.IO.DirectoryInfo(strAppPath), "*.mdf", Nothing)
            Dim FoundFiles As ArrayList = FileSearch.Files
            For i As Integer = 0 To FoundFiles.Count - 1
                Dim File As IO.FileInfo = CType(FoundFiles.Item(i), IO.FileInfo)
                'Standard-DBs ausblenden
                If IO.Path.GetFileName(File.FullName).Trim.ToLower = "MultiBaseCS_Standard.mdf".ToLower Then
                    Continue For
                End If
                If _SortedList.ContainsKey(IO.Path.GetFileNameWithoutExtension(File.FullName) & " (LocalDB)") Then Continue For
                ' The entry connects through LocalDB with Windows authentication and attaches the
                ' found file by its full path.
                _SortedList.Add(IO.Path.GetFileNameWithoutExtension(File.FullName) & " (LocalDB)",
                            "Provider=SQLNCLI11.1;Data Source=(LocalDb)\MSSQLLocalDB;Integrated Security=SSPI;Initial Catalog=" & IO.Path.GetFileNameWithoutExtension(File.FullName) & ";AttachDBFilename=" & File.FullName)

                rgConnectionType.Enabled = True
            Next
        End If

        ' This entry is added whenever the folder exists, whether or not the standard .mdf file is
        ' actually present in it.
        If IO.Directory.Exists(strAppPath) Then
            _SortedList.Add("MultiBaseCS Standard-Datenbank (LocalDB)",
                            "Provider=SQLNCLI11.1;Data Source=(LocalDb)\MSSQLLocalDB;Integrated Security=SSPI;Initial Catalog=MultiBaseCS_Standard;AttachDBFilename=" & strAppPath & "\MultiBaseCS_Standard.mdf")

            rgConnectionType.Enabled = True
        End If

        ' The map enumerates in ascending key order under the default string comparer, so the
        ' lookup lists entries alphabetically by display text, whatever their source.
        For Each SortedEntry As KeyValuePair(Of String, String) In _SortedList
            dt.Rows.Add(New Object() {SortedEntry.Key, SortedEntry.Value})
        Next

        ' The display text is shown and filtered with StartsWith while the user types. The
        ' selected EditValue is the ValueMember, which is the raw connection string.
        txtConnectionFilter.Properties.DataSource = dt
        txtConnectionFilter.Properties.DisplayMember = "DisplayMember"
        txtConnectionFilter.Properties.ValueMember = "ValueMember"
        txtConnectionFilter.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        txtConnectionFilter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        txtConnectionFilter.Properties.ImmediatePopup = True
        txtConnectionFilter.Properties.ShowFooter = False
        txtConnectionFilter.Properties.SearchMode = DevExpress.XtraEditors.Repository.GridLookUpSearchMode.AutoSearch

        searchView.OptionsView.ShowIndicator = False

        searchView.OptionsFind.ParserKind = DevExpress.Data.Filtering.FindPanelParserKind.Exact
        searchView.OptionsView.ColumnAutoWidth = True

        'letzte Connection aus der Registry abfragen
        Dim strLastConn As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenConnectionString", "")
        ' The saved value is a connection string, so it matches a row only if it equals that row's
        ' ValueMember exactly.
        If strLastConn.Trim <> "" Then
            txtConnectionFilter.EditValue = strLastConn
        End If

        txtFileName.FileDialog_FileFilter = "Alle unterstützen Dateitypen (*.mbce; *.mbcs; *.udl; *.PostgreSQL; *.ConnectionString)|*.mbce;*.mbcs;*.udl;*.PostgreSQL;*.ConnectionString"

        ' Applies the editor visibility for the current radio index and sets the accessibility
        ' texts.
        RefreshData()
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel writes nothing to the registry here, although txtFileName_ValueChanged may
        ' already have saved a file name.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DoOKClick()
        ' While the popup is open, the click only closes it so the highlighted row is committed. A
        ' second click then validates.
        If txtConnectionFilter.IsPopupOpen Then
            txtConnectionFilter.ClosePopup()
            Exit Sub
        End If

        ' File mode needs a non-empty name first and then an existing file. List mode needs a
        ' connection string that is non-blank after ConnectionString's decryption step.
        If rgConnectionType.SelectedIndex = 1 AndAlso txtFileName.Value = "" Then
            MessageBox.Show("Bitte geben Sie eine Datei für die Datenbankverbindung an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If rgConnectionType.SelectedIndex = 1 AndAlso Not IO.File.Exists(txtFileName.Value) Then
            MessageBox.Show("Bitte geben Sie eine gültige Datei für die Datenbankverbindung an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If rgConnectionType.SelectedIndex = 0 AndAlso ConnectionString.Trim = "" Then
            MessageBox.Show("Bitte wählen Sie eine Datenbankverbindung aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        Else
            ' Reached only when validation passed. UDLFile is also stored as File, so the saved
            ' DataBaseType distinguishes only file mode from connection-string mode.
            Select Case ConnectionType
                Case BaseClasses.clsEnums.eConnectionType.File, BaseClasses.clsEnums.eConnectionType.UDLFile
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseType", BaseClasses.clsEnums.eConnectionType.File)
                    'letzte Connection File in der Registry speichern
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", Filename)
                Case Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseType", BaseClasses.clsEnums.eConnectionType.ConnectionString)
                    If txtConnectionFilter.Visible AndAlso txtConnectionFilter.EditValue IsNot Nothing Then
                        'letzte Connection String in der Registry speichern
                        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenConnectionString", txtConnectionFilter.EditValue.ToString)
                    End If
            End Select

        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Returning False leaves Enter unhandled at form level while the popup is open, so it
        ' reaches the focused lookup instead of MyBase.ProcessCmdKey. All other keys take the
        ' normal path.
        If keyData = Keys.Enter AndAlso txtConnectionFilter.IsPopupOpen Then
            Return False
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        DoOKClick()
    End Sub

    Private Sub rgConnectionType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles rgConnectionType.SelectedIndexChanged
        ' Switching mode re-runs RefreshData, which swaps the visible editor and, in file mode,
        ' reloads the remembered file.
        RefreshData()
    End Sub

    Private Sub CheckFormSettings()
        ' The expanded height is 96 pixels more than the collapsed 222, leaving room for the
        ' options layout. The & marks W as the access key in both button texts.
        Me.LayoutControl_Optionen.Visible = _WeitereEinstellungen
        If _WeitereEinstellungen = True Then
            Me.Size = New Size(535, 318)
            cmdToggle.Text = "&Weniger Einstellungen"
        Else
            Me.Size = New Size(535, 222)
            cmdToggle.Text = "&Weitere Einstellungen"
        End If
    End Sub

    Private Sub RefreshData()
        Dim strLastOpenFile As String = ""
        Dim blnSetFocus As Boolean = False

        ' ConnectionType reads the radio index and, in file mode, the current file name. File and
        ' UDLFile both show the file editor.
        Select Case ConnectionType
            Case BaseClasses.clsEnums.eConnectionType.File, BaseClasses.clsEnums.eConnectionType.UDLFile
                ' Show file name and hide database selection
                Me.txtFileName.Visible = True
                Me.txtConnectionFilter.Visible = False
                Me.LayoutControlItemFileName.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Me.LayoutControlItemConnectionFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                ' LastOpenUDLFile is tried first, and LastOpenFile, which this form itself writes,
                ' is the fallback.
                strLastOpenFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenUDLFile", "")
                If strLastOpenFile.Trim = "" Then
                    'letzte Connection File aus der Registry abfragen
                    strLastOpenFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", "")
                End If
                txtFileName.Value = strLastOpenFile
            Case Else
                ' Show database selection
                Me.txtFileName.Visible = False
                Me.txtConnectionFilter.Visible = True
                Me.LayoutControlItemFileName.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                Me.LayoutControlItemConnectionFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                'letzte Connection aus der Registry abfragen
                strLastOpenFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenConnectionString", "")
                If strLastOpenFile.Trim = "" Then
                    'letzte Lokale DB aus der Registry abfragen
                    strLastOpenFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenLocalDataBase", "")
                End If
        End Select

        ' Focus moves to the lookup only in list mode.
        If txtConnectionFilter.Visible Then
            txtConnectionFilter.Focus()
            txtConnectionFilter.SelectAll()
        End If

        'Accessible Properties setzen
        SetAccessibleProperties()
    End Sub

    Private Sub frmConnection_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, txtFileName.DragEnter
        Try
            ' Accepts only a single dropped file with one of the five extensions, compared in
            ' lowercase after trimming. For example, one "net.UDL" file qualifies, while two files
            ' or a single ".txt" file do not. Any exception while reading the drag data also
            ' refuses the drop.
            If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.None
                Return
            End If

            Dim strFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            If strFiles.Count <> 1 Then
                e.Effect = DragDropEffects.None
                Return
            End If

            Dim strExt As String = IO.Path.GetExtension(strFiles(0)).Trim.ToLower
            If strExt = ".udl".ToLower OrElse strExt = ".mbce".ToLower OrElse strExt = ".mbcs".ToLower OrElse strExt = ".PostgreSQL".ToLower OrElse strExt = ".ConnectionString".ToLower Then
                'ja
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
                Return
            End If

        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try
    End Sub

    Private Sub frmConnection_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, txtFileName.DragDrop
        ' Normally reached only after DragEnter allowed Copy. The checks here repeat that rule of
        ' exactly one file with an accepted extension.
        Dim strFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        'muss am genau eine datei sein
        If strFiles.Count <> 1 Then
            Exit Sub
        End If

        Dim strExt As String = IO.Path.GetExtension(strFiles(0)).Trim.ToLower

        'nativ
        If strExt = ".udl".ToLower OrElse strExt = ".PostgreSQL".ToLower OrElse strExt = ".ConnectionString".ToLower OrElse strExt = ".mbce".ToLower OrElse strExt = ".mbcs".ToLower Then
            ' The index is set before the file name. If the index actually changes,
            ' SelectedIndexChanged runs RefreshData, which loads the last file from the registry
            ' into the editor, and the dropped path written next overwrites it.
            rgConnectionType.SelectedIndex = 1
            txtFileName.Value = strFiles(0)
        End If
    End Sub

    Private Sub frmConnection_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Anwendung_Uebersicht, "")
        ' Cancelling the event stops the standard help-cursor mode of the caption help button,
        ' since help has already been opened.
        e.Cancel = True
    End Sub

    Private Sub cmdHilfe_Click(sender As Object, e As System.EventArgs) Handles cmdHilfe.Click
        _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Anwendung_Uebersicht, "")
    End Sub

    Private Sub frmConnection_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Done at Shown because the editor's final width is known only after layout. The popup
        ' keeps its height but takes the editor's width.
        txtConnectionFilter.Properties.PopupFormSize = New Size(txtConnectionFilter.Width, txtConnectionFilter.Properties.PopupFormSize.Height)
        txtConnectionFilter.Focus()
        txtConnectionFilter.SelectAll()
    End Sub

    ''' <summary>
    ''' Each change raised by the editor is saved to LastOpenFile at once, independent of OK, so a
    ''' cancelled dialog still remembers the file.
    ''' </summary>
    Private Sub txtFileName_ValueChanged(Sender As Object) Handles txtFileName.ValueChanged
        'letzte Connection File in der Registry speichern
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", Filename)
    End Sub

    Private Sub cmdToggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdToggle.Click
        ' CheckFormSettings applies the new state to the layout visibility, the form size and the
        ' button text.
        _WeitereEinstellungen = Not _WeitereEinstellungen
        CheckFormSettings()
    End Sub
End Class
End Namespace
