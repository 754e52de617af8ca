' Fills a new target database for the initialisation wizard: it copies source users into tblUser,
' checks and updates the table structure of a database reached by connection string, and loads
' master data tables from a file so they can be bulk-inserted. Users get new sequential IDs
' starting at 1, and the mapping from old to new ID is kept in the form fields _UserIDZuordnung
' and _AdminUserID. StammdatenLaden builds a dictionary keyed by table enum that
' InitDataBase_ImportStammdaten consumes, and both walk _StammdatenTabellen in the same order.
' Progress label and bar are updated throughout, with DoEvents keeping the window responsive
' during long loops.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class frmAssiInitDataBase
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Membervariables"

#End Region

#Region "Bedienoberfläche"

	''' <summary>
	''' Ermittelt die zu übertragenden Quellbenutzer und trägt den User in der Ziel-Datenbank ein
	''' </summary>
	''' <param name="oCnn">Connection zur Ziel-Datenbank</param>
	''' <param name="QuellBenutzer">Zu importierende Quellbenutzer</param>
	Private Sub InitDataBase_ImportUser(ByVal oCnn As Object, ByVal QuellBenutzer As List(Of clsQuellBenutzer))

		' One builder is reused for every user and cleared at the start of each iteration, so no
		' statement text carries over.
		Dim SQL As New System.Text.StringBuilder
		' Count becomes the new ID_User: the first user in the list gets 1, the second 2, and so
		' on.
		Dim Count As Integer = 0
		Dim GUID_User As String = ""
		Dim User As NORNERIO.MultiBaseCS.BaseClasses.clsUser = Nothing

		' The mapping is reset so a repeated run keeps no stale entries. _AdminUserID defaults to
		' 1, the first imported user, unless a user with the admin login is found below.
		_UserIDZuordnung.Clear()
		_AdminUserID = 1

		'Benutzer
		If QuellBenutzer.Count = 0 Then
			' With an empty list the method returns after the reset, leaving an empty mapping,
			' _AdminUserID at 1 and the progress bar untouched.
			Exit Sub
		ElseIf QuellBenutzer.Count = 1 Then
			lblProgress.Text = "Übernehme Benutzer aus aktueller Datenbank (1 Benutzer)"
		Else
			lblProgress.Text = "Übernehme Benutzer aus aktueller Datenbank (" & clsGlobalFunctions.FormatTausendertrennzeichen(QuellBenutzer.Count) & " Benutzer)"
		End If
		lblProgress.Refresh()
		' DoEvents lets the label repaint and the window process messages before the loop blocks
		' the UI thread.
		System.Windows.Forms.Application.DoEvents()
		' The maximum equals the user count with one step per user, so the bar is full after the
		' last user.
		With Progress
			.Properties.Minimum = 0
			.Properties.Maximum = QuellBenutzer.Count
			.Properties.Step = 1
			.Position = 0
		End With
		For Each itm As clsQuellBenutzer In QuellBenutzer
			GUID_User = itm.GUID_User
			User = itm.User
			Count += 1
			' The old ID maps to the new one in list order, e.g. old IDs 17, 4, 9 give 17→1, 4→2,
			' 9→3. A duplicate old ID overwrites the earlier entry with the later number.
			_UserIDZuordnung(itm.IDUserAlt) = Count

			' The comparison trims and ignores case, so " ADMIN " also matches. If several users
			' match, the last one wins.
			If User.Login.Trim.ToLower = "Admin".ToLower Then _AdminUserID = Count
			SQL.Clear()
			' The column list must match the order of the VALUES built below. Flag_Service is
			' always written as a literal 0.
			SQL.Append("INSERT INTO tblUser (")
			SQL.Append("GUID_User,ID_User,UserName,Login,Abteilung,eMail,Telefon,DomainUserHash,UserPasswordHash,UserSQL,")
			SQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
			SQL.Append(") VALUES (")
			' The GUID is taken over from the source user, while ID_User is renumbered with Count.
			SQL.Append(clsGlobalFunctions.FormatGUID(User.GUID_User, oCnn, ",", True) & "," &
								 Count & "," &
								 clsGlobalFunctions.FormatValue(User.UserName, True) & "," &
								 clsGlobalFunctions.FormatValue(User.Login, True) & ",")
			SQL.Append(clsGlobalFunctions.FormatValue(User.Abteilung, True) & "," &
								 clsGlobalFunctions.FormatValue(User.EMail, True) & "," &
								 clsGlobalFunctions.FormatValue(User.Telefon, True) & ",")
			SQL.Append(clsGlobalFunctions.FormatValue(User.DomainUserHash, True) & "," &
								 clsGlobalFunctions.FormatValue(User.PasswordHash, True) & ",")
			SQL.Append(clsGlobalFunctions.FormatValue(User.UserSQL, True, , , , , True) & ",0,")
			SQL.Append(clsGlobalFunctions.FormatDate(User.Date_Create, oCnn) & "," &
								 clsGlobalFunctions.FormatDate(User.Date_Insert, oCnn) & "," &
								 clsGlobalFunctions.FormatDate(User.Date_Changed, oCnn))
			SQL.Append(")")
			' The row must exist before the binary column updates that follow, because each of
			' them locates the row by GUID_User.
			_App.NetObjects.Access.Execute(oCnn, SQL.ToString, _App.Database.CommandTimeOut, Nothing, False)

			'Benutzergruppen
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UserGroup", clsGlobalFunctions.TextStringToByteArray(CInt(User.UserGroup)), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Importberechtigung
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Import", clsGlobalFunctions.TextStringToByteArray(IIf(User.Import, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Exportberechtigung
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Export", clsGlobalFunctions.TextStringToByteArray(IIf(User.Export, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzerberechtigung für Monitoring
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "FFHMonitoring", clsGlobalFunctions.TextStringToByteArray(IIf(User.FFHMonitoring, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Eigene Filterliste kann max. x Einträge haben
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "MaxListe", clsGlobalFunctions.TextStringToByteArray(User.MaxListe), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer hat kein Zugriff auf interne Adressen
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoIntern", clsGlobalFunctions.TextStringToByteArray(IIf(User.NoIntern, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer hat keinen Zugriff auf "Nicht zutreffend"-Reviere
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoFalse", clsGlobalFunctions.TextStringToByteArray(IIf(User.NoFalse, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer hat kein Zugriff auf freigegebene MBCS-Datensätze
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "OnlyProtect", clsGlobalFunctions.TextStringToByteArray(IIf(User.OnlyProtect, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer darf Passwort ändern
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ChangePassword", clsGlobalFunctions.TextStringToByteArray(IIf(User.ChangePWD, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Windows-Domain-Benutzername
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DomainUser", clsGlobalFunctions.TextStringToByteArray(clsGlobalFunctions.ToBase64(User.DomainUser)), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Darf SQL-Updates robieren
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLUpdate", clsGlobalFunctions.TextStringToByteArray(IIf(User.SQLUpdate, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Darf SQL-Cursor nutzen
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLSelect", clsGlobalFunctions.TextStringToByteArray(IIf(User.SQLSelect, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Nutzung von addInFunctions bei der Suche
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseHerkuenfte", clsGlobalFunctions.TextStringToByteArray(User.Herkunft_Mode), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer darf UserSQL bei Systemreferenztabellen nicht robieren (ab 1.00.14)
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableUserSQL", clsGlobalFunctions.TextStringToByteArray(IIf(User.CanDisableUserSQL, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer darf Objekte nicht für die Herausgabe sperren (ab 1.00.14)
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableHerausgabe", clsGlobalFunctions.TextStringToByteArray(IIf(User.CanDisableHerausgabe, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer darf den Wert in der Vorprüfung bei zusammengehörende Daten editieren (ab 1.00.15)
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "EditKorrekturItems", clsGlobalFunctions.TextStringToByteArray(IIf(User.EditKorrekturItems, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer darf nur Objekte in das MBCS-Format exportieren
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ExportMBCS", clsGlobalFunctions.TextStringToByteArray(IIf(User.ExportMBCS, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer darf seinen Username ändern (ab 1.00.16)
			_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseLogin", clsGlobalFunctions.TextStringToByteArray(IIf(User.UseLogin, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)

			'Benutzer darf Benutzeranmeldung verwenden
			Select Case User.Login.Trim.ToLower
				' For the admin login, the UseLogin value just written from User.UseLogin is
				' overwritten with the state of the wizard checkbox. This must stay after the
				' general UseLogin update, or the checkbox setting would be lost.
				Case "Admin".ToLower
					'Admin-User
					_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseLogin", clsGlobalFunctions.TextStringToByteArray(IIf(chkAktivateUserManagement.Checked, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, oCnn, ",", True), 0, oCnn, "", True)
			End Select
			' One step per processed user, matching the maximum set before the loop.
			Progress.PerformStep()
			System.Windows.Forms.Application.DoEvents()

		Next

	End Sub

#End Region

#Region "Tabellenstruktur aktualisieren"

	''' <summary>
	''' Opens its own clsApplication on the given connection string. Returns True when no update is
	''' needed or the update succeeded, and False after writing a message to lstResults. Exceptions
	''' are not caught, but the Finally block still releases the connection and application.
	''' </summary>
	Private Function InitDataBase_CheckTableVersion(ByVal ConnectionString As String) As Boolean

		Dim App As New clsApplication
		Dim ErrMsg As String = ""
		Dim UpdateAll As Boolean = True
		Dim Errcode As Integer = 0

		Try

			App.Database.ConnectDataBaseConnectionString(ConnectionString, ErrMsg, False, False, True)
			' A non-empty ErrMsg signals a failed connection. Line breaks are replaced so the
			' message fits into one list entry.
			If ErrMsg.Trim <> "" Then
				lstResults.Items.Add("FEHLER: Die Tabellenstruktur konnte nicht geprüft werden.")
				lstResults.Items.Add("   " & ErrMsg.Trim.Replace(vbCrLf, " ").Replace(vbLf, " "))
				Return False
			End If

			If App.Database.Version.MustUpdateDataBase() Then

				lblProgress.Text = "Die Tabellenstruktur muss aktualisiert werden"
				lblProgress.Refresh()
				' A TableVersion above 0 means a structure already exists, so only an incremental
				' update runs. At 0 UpdateAll stays True and the whole structure is built.
				If App.Database.Version.Parameter.TableVersion > 0 Then UpdateAll = False

				lblProgress.Text = "Die Tabellenstruktur wird aktualisiert"
				' The marquee is switched on before the update and switched off again on both the
				' success and the failure path.
				MarqueeAnzeigen(True)
				lblProgress.Refresh()
				Errcode = App.Database.Version.CheckDataBase(True, False, UpdateAll, False)
				' Only error code 1 counts as success. Any other code is reported with its number.
				If Errcode = 1 Then
					lblProgress.Text = "Die Tabellenstruktur wurde aktualisiert"
					MarqueeAnzeigen(False)
					' Filling the bar shows completion even though no steps were counted during
					' the update.
					Progress.Position = Progress.Properties.Maximum
					lblProgress.Refresh()
					Return True
				Else
					MarqueeAnzeigen(False)
					lstResults.Items.Add("FEHLER: Die Tabellenstruktur konnte nicht aktualisiert werden (Fehlercode: " & Errcode & ")")
					Return False
				End If

			Else
				'Kein Update der Datenstruktur notwendig
				Return True
			End If

		Finally
			' Runs on every return path, including the early return after a connection error.
			App.Database.DisposeConnection()
			App.Dispose()
		End Try

	End Function

#End Region

#Region "Stammdaten aus Stammdatendatei lesen"

	''' <summary>
	''' Returns Nothing with Fehler set when the file is missing or cannot be opened. Otherwise
	''' Fehler is empty and the dictionary holds only the tables actually found, which may be fewer
	''' than listed in _StammdatenTabellen.
	''' </summary>
	Private Function StammdatenLaden(ByRef Fehler As String) As Dictionary(Of clsTables.eTables, DataTable)

		Dim rc As New Dictionary(Of clsTables.eTables, DataTable)
		Dim Database As clsDataBaseDataset = Nothing
		Dim DB As clsApplication_Database = Nothing
		Dim datDB As DataSet
		' The file path comes from the text box, trimmed. The same value is used for both the XML
		' and the database branch.
		Dim XMLFile As String = txtStammdatenFile.Value.Trim
		Dim Tab As clsTable
		Dim dat As DataTable

		Fehler = ""

		'Prüfen ob Datenbank vorhanden ist
		If Not System.IO.File.Exists(XMLFile) Then
			Fehler = "Die Datenbank mit den Stammdaten ist nicht vorhanden."
			Return Nothing
		End If

		' The extension is compared case-insensitively, so ".XML" also counts as XML. Any other
		' extension is opened as a database file.
		Select Case System.IO.Path.GetExtension(XMLFile).Trim.ToLower
			Case ".xml"	'XML-Datenbank
				' A False result here is reported as a checksum mismatch or a missing checksum
				' file.
				If Not _App.NetObjects.Functions.SetImportDataBaseXML(_App, XMLFile, Database) Then
					'Prüfsumme stimmt nicht
					Fehler = "Die Prüfsumme der Datei stimmt nicht mit dem Wert der Prüfsummendatei überein oder die Prüfsummendatei ist nicht vorhanden."
					Return Nothing
				End If

				For Each _tab As clsTables.eTables In _StammdatenTabellen
					Tab = New clsTable(_tab)

					dat = Database.GetDataTable(Tab.TableName, "")
					' Tables the dataset does not contain come back as Nothing and are left out of
					' the result.
					If dat IsNot Nothing Then rc(_tab) = dat
				Next

			Case Else	'Akzess

				' If opening fails, a connection that was already created is still closed before
				' returning.
				If Not _App.NetObjects.Functions.SetImportDataBaseFile(_App, XMLFile, False, DB, Database, True) Then
					If DB IsNot Nothing Then DB.CloseConnection()
					Fehler = "Die Datenbank mit den Stammdaten konnte nicht geöffnet werden."
					Return Nothing
				End If

				Try
					For Each _tab As clsTables.eTables In _StammdatenTabellen
						Tab = New clsTable(_tab)

						' Reads each table completely. A missing table or an empty dataset result
						' simply leaves that table out.
						datDB = _App.NetObjects.Access.GetDataSet(DB.OLEDBConnection, "SELECT * FROM " & Tab.TableName,,,,,)
						If datDB Is Nothing Then
							'Tabelle ist nicht vorhanden
						ElseIf datDB.Tables.Count = 0 Then
							'Diese Tabelle kann nicht analyisert werden
						Else
							rc(_tab) = datDB.Tables(0)
						End If
					Next

				Finally
					' Closes the connection even if reading a table throws.
					If DB IsNot Nothing Then DB.CloseConnection()
				End Try
		End Select

		Return rc

	End Function

	''' <summary>
	''' Runs two passes over _StammdatenTabellen. The first sums the row counts for the progress
	''' maximum, the second imports each table. Both passes skip missing, Nothing or empty tables,
	''' so the summed steps match the rows imported. For example, tables with 120, 0 and 30 rows
	''' give a maximum of 150.
	''' </summary>
	Private Sub InitDataBase_ImportStammdaten(ByVal oCnn As Object, ByVal Stammdaten As Dictionary(Of clsTables.eTables, DataTable))

		Dim Tab As clsTable
		Dim dat As DataTable = Nothing
		Dim Maxsteps As Integer = 0

		For Each _tab As clsTables.eTables In _StammdatenTabellen
			If Not Stammdaten.TryGetValue(_tab, dat) Then
				Continue For
			ElseIf dat Is Nothing Then
				Continue For
			ElseIf dat.Rows.Count = 0 Then
				Continue For
			Else
				Maxsteps += dat.Rows.Count
			End If
		Next
		With Progress
			.Properties.Minimum = 0
			.Properties.Maximum = Maxsteps
			.Properties.Step = 1
			.Position = 0
		End With
		For Each _tab As clsTables.eTables In _StammdatenTabellen

			Tab = New clsTable(_tab)
			If Not Stammdaten.TryGetValue(_tab, dat) Then
				Continue For
			ElseIf dat Is Nothing Then
				Continue For
			ElseIf dat.Rows.Count = 0 Then
				Continue For
			End If

			' Singular wording for exactly one row, otherwise the count with thousands separators.
			If dat.Rows.Count = 1 Then
				lblProgress.Text = "Importiere Stammdaten aus Tabelle: " & Tab.TableName & " (1 Datensatz)"
			Else
				lblProgress.Text = "Importiere Stammdaten aus Tabelle: " & Tab.TableName & " (" & clsGlobalFunctions.FormatTausendertrennzeichen(dat.Rows.Count) & " Datensätze)"
			End If
			lblProgress.Refresh()
			System.Windows.Forms.Application.DoEvents()
			' Only SQL Server and the two PostgreSQL enum members are handled. Because the DBMS is
			' the same for every table, any other system stops at the first non-empty table and
			' imports nothing at all.
			Select Case _App.NetObjects.Access.DBMS(oCnn)
				Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer,
						 NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostgreSQL,
						 NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
					InsertDataset_Insert_Bulk(oCnn, Tab, dat)
				Case Else
					lstResults.Items.Add("FEHLER: Für dieses Datenbanksystem können keine Stammdaten importiert werden.")
					Exit Sub
			End Select
		Next

	End Sub

#End Region

End Class
End Namespace
