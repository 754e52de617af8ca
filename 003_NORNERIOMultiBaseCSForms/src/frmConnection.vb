' Shows a dialog where the user picks a database connection, either as a file or as a connection
' string. Candidates come from INI file entries, a local named SQL Server instance and LocalDB
' data files under the application's LocalDB path. Init fills the drop-down list and a parallel
' sorted list that feeds the filter text box, restores the last connection type from the registry
' settings and then calls RefreshData, which shows the matching input control and preselects the
' last used entry. On confirmation DoOKClick checks the choice, writes the type and last selection
' back and closes with OK. Callers then read ConnectionType, Filename, ConnectionString,
' CommandTimeOut and IsEnableTraceLog.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Public Class frmConnection

	''' <summary>
	''' Section name under which every setting of this dialog is read from and written to the
	''' application's registry settings.
	''' </summary>
	Private Const cRegistryName As String = "Forms.frmConnection"

	Private _App As clsApplication = Nothing
	''' <summary>
	''' Whether the extended settings (command timeout and trace logs) are shown; cmdToggle flips it
	''' and CheckFormSettings applies it.
	''' </summary>
	Private _WeitereEinstellungen As Boolean
	''' <summary>
	''' Maps a display label such as "name (source)" to its connection string, kept sorted by label
	''' and copied into the filter text box's data table at the end of Init. SortedList.Add throws
	''' on a duplicate key, which is why the LocalDB loop checks ContainsKey before adding.
	''' </summary>
	Private _SortedList As New SortedList(Of String, String)
	''' <summary>
	''' True while Init fills the controls, so the option buttons' CheckedChanged handler does not
	''' call RefreshData on half-filled lists.
	''' </summary>
	Private _IsInitializing As Boolean
	''' <summary>
	''' Nullable cache of the filter-box setting; Nothing means it has not yet been read from the
	''' registry.
	''' </summary>
	Private _IsUseFilterTextBox As Boolean?

	''' <summary>
	''' With optFile checked, the extensions ".udl", ".postgresql" and ".connectionstring" (trimmed,
	''' any case) give UDLFile, and every other extension, e.g. ".mbcs", gives File; with optFile
	''' unchecked the result is ConnectionString.
	''' </summary>
	Public ReadOnly Property ConnectionType() As clsEnums.eConnectionType
		Get

			If optFile.Checked Then
				' A file name without an extension yields "" here, which falls through to File.
				Select Case IO.Path.GetExtension(Filename).Trim().ToLower
					Case ".udl", ".postgresql", ".connectionstring"
						Return clsEnums.eConnectionType.UDLFile
				End Select
				Return clsEnums.eConnectionType.File
			End If

			Return clsEnums.eConnectionType.ConnectionString

		End Get
	End Property

	Public ReadOnly Property IsEnableTraceLog() As Boolean
		Get
			Return chkUseTraceLogs.Checked
		End Get
	End Property

	''' <summary>
	''' The value round-trips through text: setting 300 stores "300" in the combo, and reading
	''' converts the combo text back with CInt.
	''' </summary>
	Public Property CommandTimeOut() As Integer
		Get
			Return CInt(cboCommandTimeOut.Value)
		End Get
		Set(value As Integer)
			cboCommandTimeOut.Value = CStr(value)
		End Set
	End Property

	Public ReadOnly Property Filename() As String
		Get
			Return txtFileName.Value
		End Get
	End Property

	''' <summary>
	''' Reads whichever selector IsUseFilterTextBox marks as active, returns "" for a blank or
	''' whitespace value and otherwise passes the value through ConnectionString_Decrypt.
	''' </summary>
	Public ReadOnly Property ConnectionString() As String
		Get
			Dim sString As String = ""

			If IsUseFilterTextBox Then
				sString = txtConnectionStringFilter.Value
			Else
				sString = txtConnectionString.Value
			End If

			If sString.Trim = "" Then Return ""
			sString = _App.NetObjects.Access.ConnectionString_Decrypt(sString)

			Return sString
		End Get
	End Property

	''' <summary>
	''' Loaded lazily from the registry on first read with default "0", i.e. False; before _App is
	''' assigned the getter reports False and the setter ignores writes.
	''' </summary>
	Public Property IsUseFilterTextBox() As Boolean
		Get
			If _App Is Nothing Then Return False

			If Not _IsUseFilterTextBox.HasValue Then
				_IsUseFilterTextBox = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsUseFilterTextBox", "0"))
			End If

			Return _IsUseFilterTextBox.Value

		End Get
		Set(value As Boolean)
			If _App Is Nothing Then Return

			' Returning early on an unchanged value avoids a registry write and refresh. It also
			' ends the cycle in which RefreshData sets chkUseFilterTextBox.Checked, whose handler
			' assigns this property again with the same value.
			If value = IsUseFilterTextBox Then Return
			_IsUseFilterTextBox = value
			' Stored as "1" or "0" so the getter's CBool can parse it the same way as the "0"
			' default.
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsUseFilterTextBox", CStr(IIf(value, "1", "0")))

			txtConnectionString.Visible = Not value
			txtConnectionStringFilter.Visible = value

			RefreshData()

		End Set
	End Property

	Public Sub New(ByVal Application As clsApplication)

		MyBase.New()

		InitializeComponent()

		' Must be set before Init, which reaches the owner window, INI data, registry and
		' resources through _App.
		_App = Application

		Init()

	End Sub

	''' <summary>
	''' The default action texts of the check and option buttons depend on their current Checked
	''' state, so RefreshData calls this after every refresh to keep them current.
	''' </summary>
	Private Sub SetAccessibleProperties()

		' ClassAccessibleProperties
		Me.AccessibleDefaultActionDescription = "Bestätigung Datenbankverbindung"
		Me.AccessibleDescription = "Legt die gewünschte Datenbankverbindung fest"
		Me.AccessibleName = "Datenbankverbindungsdialog"
		Me.AccessibleRole = AccessibleRole.Window

		chkUseFilterTextBox.AccessibleDefaultActionDescription = CStr(IIf(chkUseFilterTextBox.Checked, "Deaktivieren", "Aktivieren"))
		chkUseFilterTextBox.AccessibleDescription = "Ändert die Datenbankauswahl zu einer Filtertextbox"
		chkUseFilterTextBox.AccessibleName = "Datenbankauswahl mit Filter verwenden"
		chkUseFilterTextBox.AccessibleRole = AccessibleRole.CheckButton

		chkUseTraceLogs.AccessibleDefaultActionDescription = CStr(IIf(chkUseTraceLogs.Checked, "Deaktivieren", "Aktivieren"))
		chkUseTraceLogs.AccessibleDescription = "Legt fest, ob Anwendungsereignisse protokolliert werden sollen"
		chkUseTraceLogs.AccessibleName = "Anwendungsereignisse protokollieren"
		chkUseTraceLogs.AccessibleRole = AccessibleRole.CheckButton

		KryptonHeaderGroup.AccessibleDefaultActionDescription = "Optionen umschalten"
		KryptonHeaderGroup.AccessibleDescription = "Enthält Optionen zur Auswahl von Datenbankverbindungstypen"
		KryptonHeaderGroup.AccessibleName = "Auswahl Datenbankverbindungstyp"
		KryptonHeaderGroup.AccessibleRole = AccessibleRole.Grouping

		KryptonHeaderGroup.Panel.AccessibleDefaultActionDescription = ""
		KryptonHeaderGroup.Panel.AccessibleDescription = "Enthält Optionen zur Auswahl von Datenbankverbindungstypen"
		KryptonHeaderGroup.Panel.AccessibleName = "Auswahl Datenbankverbindungstyp"
		KryptonHeaderGroup.Panel.AccessibleRole = AccessibleRole.Pane

		optConnectionString.AccessibleDefaultActionDescription = CStr(IIf(optConnectionString.Checked, "Aktiviert", "Deaktiviert"))
		optConnectionString.AccessibleDescription = "Option zur Auswahl von Serverdatenbanken"
		optConnectionString.AccessibleName = "Verbindungstyp Server-Datenbank"
		optConnectionString.AccessibleRole = AccessibleRole.RadioButton

		optFile.AccessibleDefaultActionDescription = CStr(IIf(optFile.Checked, "Aktiviert", "Deaktiviert"))
		optFile.AccessibleDescription = "Option zur Auswahl von Dateidatenbanken"
		optFile.AccessibleName = "Verbindungstyp Datei-Datenbank"
		optFile.AccessibleRole = AccessibleRole.RadioButton

		txtFileName.AccessibleDefaultActionDescription = "Dateidialog öffnen"
		txtFileName.AccessibleDescription = "Textfeld zur Auswahl von Dateidatenbanken"
		txtFileName.AccessibleName = "Auswahl Dateidatenbank"
		txtFileName.AccessibleRole = AccessibleRole.Text

		txtConnectionString.AccessibleDefaultActionDescription = "Serverdatenbank auswählen"
		txtConnectionString.AccessibleDescription = "Liste zur Auswahl von Serverdatenbanken"
		txtConnectionString.AccessibleName = "Auswahl Serverdatenbank"
		txtConnectionString.AccessibleRole = AccessibleRole.DropList

		txtConnectionStringFilter.AccessibleDefaultActionDescription = "Serverdatenbank auswählen"
		txtConnectionStringFilter.AccessibleDescription = "Liste zur Auswahl von Serverdatenbanken"
		txtConnectionStringFilter.AccessibleName = "Auswahl Serverdatenbank"
		txtConnectionStringFilter.AccessibleRole = AccessibleRole.Text

		cmdToggle.AccessibleDefaultActionDescription = "Dialogansicht umschalten"
		cmdToggle.AccessibleDescription = "Zeigt mehr oder weniger Einstellungen in diesem Dialog an"
		cmdToggle.AccessibleName = "Weitere Einstellungen"
		cmdToggle.AccessibleRole = AccessibleRole.CheckButton

		cmdHilfe.AccessibleDefaultActionDescription = "Online-Hilfe öffnen"
		cmdHilfe.AccessibleDescription = "Öffnet die kontextbezogene Online-Hilfe"
		cmdHilfe.AccessibleName = "Hilfe"
		cmdHilfe.AccessibleRole = AccessibleRole.PushButton

		cmdOK.AccessibleDefaultActionDescription = "Dialog bestätigen"
		cmdOK.AccessibleDescription = "Bestätigt die gewählten Verbindungseigenschaften"
		cmdOK.AccessibleName = "OK"
		cmdOK.AccessibleRole = AccessibleRole.PushButton

		cmdCancel.AccessibleDefaultActionDescription = "Dialog abbrechen"
		cmdCancel.AccessibleDescription = "Schließt den Dialog"
		cmdCancel.AccessibleName = "Abbrechen"
		cmdCancel.AccessibleRole = AccessibleRole.PushButton

		cboCommandTimeOut.AccessibleDefaultActionDescription = "Wert auswählen"
		cboCommandTimeOut.AccessibleDescription = "Legt die Zeitdauer für Zeitüberschreitungen von SQL Befehlen fest"
		cboCommandTimeOut.AccessibleName = "Command-TimeOut"
		cboCommandTimeOut.AccessibleRole = AccessibleRole.ComboBox

	End Sub

	''' <summary>
	''' Connects to the master database of the local named instance with the given login and adds
	''' every online user database that holds the marker table to the drop-down and _SortedList.
	''' Returns True once a data set with at least one table arrives, and False on an empty result
	''' or any exception; Init uses False to retry with the second login.
	''' </summary>
	Private Function QuerySQLServerDatabases(sLogin As String, sPassword As String) As Boolean

		Try

			Dim oConnection = _App.NetObjects.Access.GetConnection_SQLClient(Environment.MachineName & "\MultiBaseCS", "master", False, sLogin, sPassword, "")

			' The batch builds one SELECT per non-system database, each ending in " UNION ALL ".
			' SQL Server's LEN ignores the trailing space, so removing LEN minus 10 characters
			' strips exactly " UNION ALL" from the last part. Each SELECT returns a row only when
			' that database has the marker table; a flag column is 1 only when the database also
			' has the matching named table and bears that same name.
			Dim sSQL = "DECLARE @sql NVARCHAR(MAX)=N'';" & vbCrLf &
			  "SELECT @sql+='SELECT '''+name+''' AS DBName,'+" & vbCrLf &
			  "  'CAST(CASE WHEN EXISTS(SELECT 1 FROM ['+name+'].sys.objects WHERE name=N''MultiBaseCS_Home'' AND type=N''U'') AND '''+name+'''=''MultiBaseCS_Home'' THEN 1 ELSE 0 END AS BIT) AS HasHomeTable,'+" & vbCrLf &
			  "  'CAST(CASE WHEN EXISTS(SELECT 1 FROM ['+name+'].sys.objects WHERE name=N''MultiBaseCS_BirdBaseBeringer'' AND type=N''U'') AND '''+name+'''=''MultiBaseCS_BirdBaseBeringer'' THEN 1 ELSE 0 END AS BIT) AS HasBirdBaseTable '+" & vbCrLf &
			  "  'FROM ['+name+'].sys.objects WHERE name=N''MultiBaseCS'' AND type=N''U'' UNION ALL '" & vbCrLf &
			  "FROM sys.databases WHERE state_desc=N'ONLINE' AND name NOT IN(N'master',N'tempdb',N'model',N'msdb');" & vbCrLf &
			  "IF LEN(@sql)>0 BEGIN SET @sql=LEFT(@sql,LEN(@sql)-10); EXEC sp_executesql @sql; END"

			Dim ds = _App.NetObjects.Access.GetDataSet(oConnection, sSQL, 30, True, Nothing, True, 0)
			If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return False

			Dim imgLocalSQLServerNormal As Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BirdBaseMultiBaseCSDatabase_16x16_72)

			For Each Row As DataRow In ds.Tables(0).Rows

				Dim sDatenbank As String = Row("DBName").ToString.Trim
				' Rows with an empty name are skipped rather than listed as unnamed entries.
				If sDatenbank = "" Then Continue For

				' The listed connection string uses the fixed home user and the Localhost
				' instance, whichever login was used to find the database.
				Dim sConnection As String = "Provider=SQLOLEDB.1;Password=<PASSWORD>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & sDatenbank & ";Data Source=Localhost\MultiBaseCS"
				Dim sValueMember As String

				' The home flag wins over the other flag; a database with neither, e.g.
				' "Projekt1", is listed under its own name.
				If CBool(Row("HasHomeTable")) Then
					sValueMember = "MultiBaseCS Home-Datenbank"
				ElseIf CBool(Row("HasBirdBaseTable")) Then
					sValueMember = "MultiBaseCS BirdBase-Beringer-Datenbank"
				Else
					sValueMember = sDatenbank
				End If

				txtConnectionString.AddItem(sConnection, sValueMember, "Lokaler SQL-Server", imgLocalSQLServerNormal)
				' A label already in _SortedList makes Add throw; the Catch then returns False,
				' and the rows added before stay listed.
				_SortedList.Add(sValueMember & " (Lokaler SQL-Server)", sConnection)

				' Each found database enables the server-connection option.
				optConnectionString.Enabled = True

			Next

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Sets the owner, fills the timeout combo, applies the collapsed layout and clears both
	''' selectors. It then collects sources in a fixed order: the INI default, named INI entries,
	''' the local server, LocalDB files and the standard LocalDB entry. The drop-down keeps this
	''' insertion order, while the filter list is sorted by label. Finally it restores the stored
	''' connection type and refreshes once.
	''' </summary>
	Private Sub Init()

		Dim bHasService As Boolean = False
		' Starts True so that only a matched service with a stopped or paused status triggers the
		' start prompt.
		Dim bServiceIsRunning As Boolean = True
		Dim sServiceName As String = ""

		Dim udl As New NORNERIO.Standard.Components.clsUDLData

		Dim imgSQLite As Image = Nothing

		' Set before any option button is changed below, so their handler skips RefreshData until
		' the lists are complete.
		_IsInitializing = True

		ShowInTaskbar = False
		Owner = _App.System.MainWindow

		' IsSorted False keeps the choices in the order added, 30 to 1000 ascending; "300" is
		' preselected.
		With cboCommandTimeOut
			.Clear()
			.IsSorted = False
			.AddItem(30, "30", "", Nothing)
			.AddItem(50, "50", "", Nothing)
			.AddItem(100, "100", "", Nothing)
			.AddItem(200, "200", "", Nothing)
			.AddItem(300, "300", "", Nothing)
			.AddItem(500, "500", "", Nothing)
			.AddItem(1000, "1000", "", Nothing)
			.Value = "300"
		End With

		' _WeitereEinstellungen is still False here, so this applies the collapsed layout.
		CheckFormSettings()

		' Backing table for the filter box: DisplayMember holds the labels shown, ValueMember the
		' connection strings.
		Dim datatable As New DataTable
		datatable.Columns.Add("DisplayMember", Type.GetType("System.String"))
		datatable.Columns.Add("ValueMember", Type.GetType("System.String"))

		Dim lVisibleColumns As New List(Of String)
		lVisibleColumns.Add("DisplayMember")

		_SortedList.Clear()

		' Stays disabled unless at least one source below adds an entry.
		optConnectionString.Enabled = False

		txtConnectionString.Clear()
		txtConnectionStringFilter.ClearItems()

		' Reading IsUseFilterTextBox here loads and caches the stored setting; RefreshData sets
		' visibility again afterwards.
		txtConnectionString.Visible = Not IsUseFilterTextBox
		txtConnectionStringFilter.Visible = IsUseFilterTextBox

		'///Standarddatenbank:
		If _App.Version.INIFileData.Default_ConnectionString_DataBase.Trim <> "" Then

			udl.FromConnectionString(_App.Version.INIFileData.Default_ConnectionString_DataBase.Trim)

			' Chooses the entry's icon from the parsed DBMS: Oracle and MySQL share one icon, SQL
			' Server gets another, and any other DBMS gets none.
			Select Case udl.DBMS
				Case Standard.BaseClasses.Enums.eDBMS.eOracle
					imgSQLite = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BirdBase)

				Case Standard.BaseClasses.Enums.eDBMS.eMySQL
					imgSQLite = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BirdBase)

				Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
					imgSQLite = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BirdBaseMultiBaseCSDatabase_16x16_72)

				Case Else
					imgSQLite = Nothing

			End Select

			txtConnectionString.AddItem(_App.Version.INIFileData.Default_ConnectionString_DataBase.Trim, "Standard Datenbank", "INI-Datei", imgSQLite)
			' The filter label adds the source in brackets, here "Standard Datenbank (INI-Datei)".
			_SortedList.Add("Standard Datenbank (INI-Datei)", _App.Version.INIFileData.Default_ConnectionString_DataBase.Trim)
			optConnectionString.Enabled = True

		End If

		If _App.Version.INIFileData.ConnectionStrings.Count > 0 Then

			For Each sKey In _App.Version.INIFileData.ConnectionStrings.Keys

				' Entries with an empty connection string or an empty key are skipped.
				If _App.Version.INIFileData.ConnectionStrings(sKey).ConnectionString.Trim = "" Then Continue For
				If sKey.Trim = "" Then Continue For

				udl.FromConnectionString(_App.Version.INIFileData.ConnectionStrings(sKey).ConnectionString.Trim)

				Select Case udl.DBMS
					Case Standard.BaseClasses.Enums.eDBMS.eOracle
						imgSQLite = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BirdBase)

					Case Standard.BaseClasses.Enums.eDBMS.eMySQL
						imgSQLite = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BirdBase)

					Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
						imgSQLite = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BirdBaseMultiBaseCSDatabase_16x16_72)

					Case Else
						imgSQLite = Nothing

				End Select

				' The string is trimmed only for parsing the icon; the drop-down and sorted list
				' store it as given.
				txtConnectionString.AddItem(_App.Version.INIFileData.ConnectionStrings(sKey).ConnectionString, sKey, "INI-Datei", imgSQLite)
				_SortedList.Add(sKey & " (INI-Datei)", _App.Version.INIFileData.ConnectionStrings(sKey).ConnectionString)

			Next

			optConnectionString.Enabled = True

		End If

		'Server-Datenbanken:
		Dim Services As ServiceProcess.ServiceController() = {}
		' On that exception Services stays the empty array, so the loop below does nothing and no
		' server databases are queried.
		Try : Services = ServiceProcess.ServiceController.GetServices : Catch ex As NotImplementedException : End Try ' Mono on Linux lists no Windows services.
		For Each oService In Services
			' The service is matched by trimmed display name in any case; the first match ends the
			' search.
			If String.Equals(oService.DisplayName.Trim, "SQL Server (MultiBaseCS)", StringComparison.OrdinalIgnoreCase) Then
				sServiceName = oService.ServiceName
				bHasService = True

				Select Case oService.Status
					' Stopped, StopPending, PausePending and Paused count as not running;
					' StartPending, ContinuePending and Running leave bServiceIsRunning True.
					Case ServiceProcess.ServiceControllerStatus.Stopped, ServiceProcess.ServiceControllerStatus.StopPending, ServiceProcess.ServiceControllerStatus.PausePending, ServiceProcess.ServiceControllerStatus.Paused
						bServiceIsRunning = False

				End Select

				Exit For

			End If
		Next

		If bHasService Then

			If Not bServiceIsRunning Then
				' Answering No only skips the start attempt; the database query below runs either
				' way and returns False if the instance cannot be reached.
				If MessageBox.Show("Der Dienst «SQL Server (MultiBaseCS)» wird derzeit nicht ausgeführt." & vbCrLf & vbCrLf & "Möchten Sie, dass MultiBaseCS versucht, den Dienst zu starten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
					Standard.Components.clsGlobalFunctions.StartService(sServiceName)
				End If
			End If

			'03.01.2024: Versuch mit «sa»...
			If Not QuerySQLServerDatabases("sa", "<PASSWORD>") Then

				'03.01.2024: nicht funktioniert – dann mit «MultiBaseCS_HomeUser»...
				QuerySQLServerDatabases("MultiBaseCS_HomeUser", "<PASSWORD>")

			End If

		End If

		'///LocalDB-Server-Datenbanken:
		Dim sDbDatafilesPath As String = _App.Version.LocalDBPath
		' Dropping a trailing backslash keeps the standard file path built below from getting a
		' doubled separator.
		If sDbDatafilesPath.EndsWith("\") Then sDbDatafilesPath = sDbDatafilesPath.Substring(0, sDbDatafilesPath.Length - 1)
		sDbDatafilesPath = sDbDatafilesPath.Replace("\"c, IO.Path.DirectorySeparatorChar) ' Mono maps backslashes (MONO_IOMAP) in Directory.Exists but not in DirectoryInfo.GetFiles.

		' Without the directory neither the found LocalDB files nor the standard LocalDB entry are
		' listed.
		If IO.Directory.Exists(sDbDatafilesPath) Then

			'Die Dateien sollen als MDF-Dateien abgelegt werden
			Dim oFileSearch As New Standard.BaseClasses.clsFileSearch(sDbDatafilesPath, "*.mdf", "*")
			oFileSearch.IsSearchInSubDirectorys = True

			' Searches the directory and its subdirectories for .mdf files.
			oFileSearch.Search(New IO.DirectoryInfo(sDbDatafilesPath), "*.mdf", Nothing)
			Dim arrFiles As ArrayList = oFileSearch.Files

			For Datei As Integer = 0 To arrFiles.Count - 1

				Dim oFilename As IO.FileInfo = CType(arrFiles.Item(Datei), IO.FileInfo)
				' The standard data file is skipped here because it is always added separately
				' below under its own label.
				If String.Equals(IO.Path.GetFileName(oFilename.FullName).Trim, "MultiBaseCS_Standard.mdf", StringComparison.OrdinalIgnoreCase) Then Continue For
				' Two files with the same name in different subfolders give the same key; only the first
				' one found is listed.
				If _SortedList.ContainsKey(IO.Path.GetFileNameWithoutExtension(oFilename.FullName) & " (LocalDB)") Then Continue For

				' For "...\Data\Projekt.mdf" the catalog and label are "Projekt", the sorted-list
				' key is "Projekt (LocalDB)", and AttachDBFilename carries the full path.
				txtConnectionString.AddItem("Provider=SQLNCLI11.1;Data Source=(LocalDb)\MSSQLLocalDB;Integrated Security=SSPI;Initial Catalog=" & IO.Path.GetFileNameWithoutExtension(oFilename.FullName) & ";AttachDBFilename=" & oFilename.FullName,
											IO.Path.GetFileNameWithoutExtension(oFilename.FullName), "LocalDB", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Database_general_2B_16x16_72))

				_SortedList.Add(IO.Path.GetFileNameWithoutExtension(oFilename.FullName) & " (LocalDB)", "Provider=SQLNCLI11.1;Data Source=(LocalDb)\MSSQLLocalDB;Integrated Security=SSPI;Initial Catalog=" & IO.Path.GetFileNameWithoutExtension(oFilename.FullName) & ";AttachDBFilename=" & oFilename.FullName)

				optConnectionString.Enabled = True

			Next

		End If

		'///Standarddatenbank, kann immer erstellt werden (falls sie gelöscht wurde):
		If IO.Directory.Exists(sDbDatafilesPath) Then

			' Added whenever the directory exists, even if the standard data file is absent, so it
			' can still be chosen.
			txtConnectionString.AddItem("Provider=SQLNCLI11.1;Data Source=(LocalDb)\MSSQLLocalDB;Integrated Security=SSPI;Initial Catalog=MultiBaseCS_Standard;AttachDBFilename=" & sDbDatafilesPath & "\MultiBaseCS_Standard.mdf",
										"MultiBaseCS Standard-Datenbank", "LocalDB", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Database_general_2B_16x16_72))

			_SortedList.Add("MultiBaseCS Standard-Datenbank (LocalDB)", "Provider=SQLNCLI11.1;Data Source=(LocalDb)\MSSQLLocalDB;Integrated Security=SSPI;Initial Catalog=MultiBaseCS_Standard;AttachDBFilename=" & sDbDatafilesPath & "\MultiBaseCS_Standard.mdf")
			optConnectionString.Enabled = True

		End If

		'///Filter-Liste der Datenbank-Server:
		For Each KeyPair As KeyValuePair(Of String, String) In _SortedList

			' Rows arrive in _SortedList's label order, which becomes the order of the filter
			' list.
			datatable.Rows.Add(KeyPair.Key, KeyPair.Value)

		Next

		With txtConnectionStringFilter
			.AddDataTable(datatable, "DisplayMember", "ValueMember", lVisibleColumns)
			.ExcludeSearchColumns_Clear()
			' Excluding ValueMember means typed text is matched only against labels, not against
			' the connection strings.
			.ExcludeSearchColumns_Add("ValueMember")
			.Refresh()
		End With

		'15.01.2020 Schreibfarbe bei ReadOnly schwarz:
		txtFileName.TextReadOnlyColor = Color.FromKnownColor(KnownColor.Black)
		txtConnectionString.TextReadOnlyColor = Color.FromKnownColor(KnownColor.Black)
		txtConnectionStringFilter.TextReadOnlyColor = Color.FromKnownColor(KnownColor.Black)

		' The stored type is the enum's integer as text, with ConnectionString as the default.
		' File and UDLFile both select optFile, and any other value selects the connection string.
		' Changing Checked here does not refresh, because _IsInitializing is still True.
		Select Case _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseType", CInt(clsEnums.eConnectionType.ConnectionString).ToString)
			Case CInt(clsEnums.eConnectionType.File).ToString
				optFile.Checked = True
			Case CInt(clsEnums.eConnectionType.UDLFile).ToString
				optFile.Checked = True
			Case Else
				optConnectionString.Checked = True
		End Select

		txtFileName.FileDialog_FileFilter = "Alle unterstützen Dateitypen (*.mbce; *.mbcs; *.udl; *.PostgreSQL; *.ConnectionString)|*.mbce;*.mbcs;*.udl;*.PostgreSQL;*.ConnectionString"

		' Cleared only now, so the single RefreshData call below works on complete lists.
		_IsInitializing = False
		RefreshData()

	End Sub

	Private Sub cmdCancel_Click(ByVal sender _
			  As System.Object, ByVal e As System.EventArgs) _
			  Handles cmdCancel.Click

		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()

	End Sub

	''' <summary>
	''' The first confirmation while the filter popup is open only closes the popup. Otherwise it
	''' checks in order that a chosen file is named and exists, or that a connection string is
	''' chosen, and shows a warning and stops at the first failure. Only after that does it save the
	''' choice and close with OK.
	''' </summary>
	Private Sub DoOKClick()

		If txtConnectionStringFilter.IsPopupOpen Then
			txtConnectionStringFilter.ClosePopup(False)
			Exit Sub
		End If

		If optFile.Checked Then

			If txtFileName.Value = "" Then
				MessageBox.Show("Bitte geben Sie eine Datei für die Datenbankverbindung an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Sub
			End If

		End If

		If optFile.Checked Then

			If Not System.IO.File.Exists(txtFileName.Value) Then
				MessageBox.Show("Bitte geben Sie eine gültige Datei für die Datenbankverbindung an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Sub
			End If

		End If

		If optConnectionString.Checked Then

			If ConnectionString.Trim = "" Then
				MessageBox.Show("Bitte wählen Sie eine Datenbankverbindung aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Sub
			End If

		End If

		Select Case ConnectionType

			Case clsEnums.eConnectionType.File, clsEnums.eConnectionType.UDLFile
				' UDLFile is stored as File too; Init maps both back to optFile, and
				' ConnectionType recomputes the exact type from the extension. CStr of the enum
				' gives its integer text, matching the CInt comparison in Init.
				_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseType", CStr(clsEnums.eConnectionType.File))
				_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", Filename)

			Case Else
				_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseType", CStr(clsEnums.eConnectionType.ConnectionString))

				' Only the visible selector's value is saved, as the control's raw value rather
				' than the decrypted ConnectionString, so that RefreshData can match it against
				' the item tags.
				If txtConnectionString.Visible Then _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenConnectionString", txtConnectionString.Value)
				If txtConnectionStringFilter.Visible Then _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenConnectionString", txtConnectionStringFilter.Value)

		End Select

		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()

	End Sub

	Private Sub cmdOK_Click(ByVal sender _
			  As System.Object, ByVal e As System.EventArgs) _
			  Handles cmdOK.Click

		' Clicks arriving while the button lacks focus are ignored; the Enter path in the filter
		' box focuses cmdOK and calls DoOKClick directly.
		If Not cmdOK.Focused Then Exit Sub
		DoOKClick()

	End Sub

	Private Sub cmdToggle_Click(ByVal sender _
			  As System.Object, ByVal e As System.EventArgs) _
			  Handles cmdToggle.Click

		_WeitereEinstellungen = Not _WeitereEinstellungen
		CheckFormSettings()

	End Sub

	Private Sub CheckFormSettings()

		' The timeout combo and trace-log check box are visible only in the extended layout.
		cboCommandTimeOut.Visible = _WeitereEinstellungen
		chkUseTraceLogs.Visible = _WeitereEinstellungen

		If _WeitereEinstellungen Then
			' The extended layout is 80 pixels taller than the collapsed one (302 against 222) to
			' make room for the two extra controls.
			Me.Size = New System.Drawing.Size(535, 302)
			cmdToggle.Text = "&Weniger Einstellungen"
		Else
			'15.01.2020
			Me.Size = New System.Drawing.Size(535, 222)
			cmdToggle.Text = "&Weitere Einstellungen"
		End If

	End Sub

	''' <summary>
	''' Shows the input control that matches ConnectionType and the filter setting, and loads the
	''' last used file or connection from the registry. It preselects that entry if it is still
	''' listed, and otherwise falls back to the first entry.
	''' </summary>
	Private Sub RefreshData()

		Dim sLetzteDatei As String = ""
		Dim bLastOpenConnectionFound As Boolean = False
		Dim bIsUseFilterTextBox As Boolean = IsUseFilterTextBox

		With _App.NetObjects.Registry

			chkUseFilterTextBox.Checked = bIsUseFilterTextBox

			Select Case ConnectionType
				Case clsEnums.eConnectionType.File, clsEnums.eConnectionType.UDLFile
					txtFileName.Visible = True
					txtConnectionString.Visible = False
					txtConnectionStringFilter.Visible = False
					' LastOpenUDLFile is read first, with LastOpenFile as the fallback; this form
					' itself writes only LastOpenFile.
					sLetzteDatei = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenUDLFile", "")
					If sLetzteDatei.Trim = "" Then sLetzteDatei = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", "")
					txtFileName.Value = sLetzteDatei

				Case Else
					txtConnectionString.Visible = Not bIsUseFilterTextBox
					txtConnectionStringFilter.Visible = bIsUseFilterTextBox
					txtFileName.Visible = False
					sLetzteDatei = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenConnectionString", "")
					' LastOpenLocalDataBase serves only as a read fallback; this form never writes
					' it.
					If sLetzteDatei.Trim = "" Then sLetzteDatei = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenLocalDataBase", "")

					If sLetzteDatei.Trim <> "" Then

						With txtConnectionString
							For Each oItem In .Items
								' Entries are matched by Tag; on a match both selectors get the
								' same value, so switching the filter box on or off keeps the
								' selection.
								If oItem.Tag.ToString = sLetzteDatei Then
									txtConnectionString.Value = sLetzteDatei
									txtConnectionStringFilter.Value = sLetzteDatei
									bLastOpenConnectionFound = True
									Exit For
								End If
							Next
						End With

					End If

					' The drop-down falls back to its first item in insertion order, e.g. the INI
					' default, while the filter box takes the alphabetically first label's string,
					' so the two can differ.
					If Not bLastOpenConnectionFound AndAlso txtConnectionString.CountItems > 0 Then
						txtConnectionString.SetFirstValue()
						txtConnectionStringFilter.Value = _SortedList(_SortedList.Keys(0))
					End If

					' With zero or one entry there is nothing to choose, so both selectors become
					' read-only.
					Dim bIsReadOnly As Boolean = (txtConnectionString.CountItems <= 1)
					txtConnectionString.IsReadOnly = bIsReadOnly
					txtConnectionStringFilter.IsReadOnly = bIsReadOnly

			End Select


		End With

		' Puts the caret at the start with nothing selected, so long paths and connection strings
		' show their beginning.
		txtFileName.SelectText(0, 0)
		txtConnectionString.SelectText(0, 0)

		'16.02.2023: Damit die AcessibleTexte überall enthalten sind 
		SetAccessibleProperties()

	End Sub

	''' <summary>
	''' Handles both option buttons. A switch raises CheckedChanged on the button being unchecked
	''' and on the one being checked, so RefreshData runs twice.
	''' </summary>
	Private Sub optSQLServer_CheckedChanged(ByVal sender _
			  As System.Object, ByVal e As System.EventArgs) _
			  Handles optConnectionString.CheckedChanged,
				optFile.CheckedChanged

		If _IsInitializing Then Exit Sub

		RefreshData()

	End Sub

	''' <summary>
	''' Accepts a drag of exactly one file whose extension is in the list (any case) with the Copy
	''' effect. Anything else, including an exception while reading the drag data, gets None.
	''' </summary>
	Private Sub frmConnection_DragEnter(ByVal sender As Object,
									 ByVal e As System.Windows.Forms.DragEventArgs) _
									 Handles MyBase.DragEnter, txtFileName.DragEnter

		Try

			If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
				e.Effect = DragDropEffects.None

				Exit Sub
			End If

			Dim sDateien() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

			If sDateien.Count <> 1 Then
				e.Effect = DragDropEffects.None
				Exit Sub
			End If

			Select Case IO.Path.GetExtension(sDateien(0)).Trim().ToLower
				Case ".udl", ".mbce", ".mbcs", ".postgresql", ".connectionstring"
					e.Effect = DragDropEffects.Copy
				Case Else
					e.Effect = DragDropEffects.None
			End Select

		Catch ex As Exception

			e.Effect = DragDropEffects.None

		End Try

	End Sub

	Private Sub frmConnection_DragDrop(ByVal sender As Object,
											ByVal e As System.Windows.Forms.DragEventArgs) _
											Handles MyBase.DragDrop, txtFileName.DragDrop

		' Checking optFile first lets its CheckedChanged refresh load the last file, which the
		' dropped path then overwrites; the other order would lose the dropped path. If the file
		' option was already checked, only the value changes.
		Dim sDateien() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

		If sDateien.Count <> 1 Then Exit Sub

		Select Case IO.Path.GetExtension(sDateien(0)).Trim().ToLower
			Case ".udl", ".postgresql", ".connectionstring", ".mbce", ".mbcs"
				optFile.Checked = True
				txtFileName.Value = sDateien(0)
		End Select

	End Sub

	Private Sub frmConnection_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
		_App.System.ShowHelp(clsEnums.eHelpContext.Anwendung_Uebersicht, "")
		' Cancel stops the form from entering the standard help mode after the help page is
		' opened.
		e.Cancel = True
	End Sub

	Private Sub cmdHilfe_Click(sender As Object, e As EventArgs) Handles cmdHilfe.Click
		_App.System.ShowHelp(clsEnums.eHelpContext.Anwendung_Uebersicht, "")
	End Sub

	Private Sub frmConnection_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		' Shows the application version as extra caption text.
		Me.TextExtra = _App.Version.Version

		txtFileName.SelectText(0, 0)
		' With the drop-down visible, OK gets focus so Enter confirms; with the filter box, its
		' text is selected so typing replaces it.
		If txtConnectionString.Visible Then
			txtConnectionString.SelectText(0, 0)
			cmdOK.Focus()
		ElseIf txtConnectionStringFilter.Visible Then
			txtConnectionStringFilter.SelectAll()
			txtConnectionStringFilter.Focus()
		End If

	End Sub

	Private Sub txtFileName_ValueChanged(Sender As Object) Handles txtFileName.ValueChanged
		' Runs on every value change, including when RefreshData or a drop loads a path, so
		' LastOpenFile always follows the field.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", Filename)
	End Sub

	Private Sub chkUseFilterTextBox_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseFilterTextBox.CheckedChanged
		' The property setter stores the setting, swaps the visible selector and refreshes; an
		' unchanged value does nothing.
		IsUseFilterTextBox = chkUseFilterTextBox.Checked
	End Sub

	Private Sub txtConnectionStringFilter_ValueChanged(Sender As Object) Handles txtConnectionStringFilter.ValueChanged
		' Picking an entry closes the popup and selects the text in the focused box, so the next
		' keystroke starts a new search.
		txtConnectionStringFilter.ClosePopup(False)
		txtConnectionStringFilter.SelectAll()
		txtConnectionStringFilter.Focus()
	End Sub

	''' <summary>
	''' Enter focuses OK and confirms. Because DoOKClick first closes an open popup and returns,
	''' Enter with the popup open only takes the entry, and a second Enter closes the dialog.
	''' </summary>
	Private Sub txtConnectionStringFilter_ControlPreviewKeyDown(Sender As Object, e As PreviewKeyDownEventArgs) Handles txtConnectionStringFilter.ControlPreviewKeyDown

		Select Case e.KeyCode
			Case Keys.Enter
				cmdOK.Focus()
				DoOKClick()
		End Select

	End Sub

End Class
