' Runs one import of the kind held in Type. It checks preconditions in a fixed order: user and
' DBMS, then permission or size limit, then per-type inputs and logins, then the open connection,
' then dates before 1753. Validation failures return Cancel, in most cases after a message, and
' before anything is written. Only when all checks pass does it raise the import-started event,
' optionally open a transaction, clear Flag_LastImport, set _Time_Start and store an import
' record. It then hands the work to a type-specific importer object that receives that record's
' GUID_Import, and returns that importer's result. Exceptions are caught, progress windows closed,
' RollBack called and the error rethrown wrapped.
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsImport

	''' <summary>
	''' Returns Successful only when the chosen importer reports it and IsCanceled is not set
	''' afterwards. Every validation failure returns Cancel, and any exception inside the Try is
	''' rethrown wrapped in a new exception with a German message.
	''' </summary>
	Public Function StartImport() As clsEnums.eImportResult
		' Assigned only by a dispatch branch near the end. A type with no branch there returns
		' Cancel before objResult is ever read.
		Dim objResult As clsEnums.eImportResult
		' Created only when the Flag_LastImport reset runs on SQL Server, PostgreSQL or Oracle,
		' and stays Nothing on other DBMS. The Catch block closes it if the reset throws while the
		' window is shown.
		Dim objFrmProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
		' Starts True and is switched off only for MBFiles, Images, MBREF_Referenzlistenupdate and
		' Tables, which then run without an import record.
		Dim blnCreateImportDataset As Boolean = True
		Dim objFileInfo As IO.FileInfo
		' Reused for two separate counts, once over the in-memory Dataset and once over the source
		' DataBase, and reset to 0 before each.
		Dim intAnzQuestionableObjects As Integer
		' Filled only for REST_Artenfinder, where the joined filter summary becomes the FileName
		' of the import record.
		Dim sbLogAction As New System.Text.StringBuilder()
		' Used only for FILE_Beobachtungen, to build a file name with the table name appended
		' while keeping the total within 255 characters.
		Dim strNewFilename As String = ""

		Try
			' Cleared at the start of every call, before any check can return.
			RollBackTransaction = False
			' Every early return below calls BusyEnd itself, and the Finally block calls it again
			' on every exit path. This includes the Type = 0 return, which skips the explicit
			' call.
			Application.BusyStart("Import")

			' Reset so that a cancel or done state left by an earlier call on this object does not
			' carry into this run.
			_IsCanceled = False
			_IsDone = False

			' A Type of 0 returns Cancel silently, before any other check and without a message.
			If Me.Type = 0 Then
				Return clsEnums.eImportResult.Cancel
			End If

			' The listed types, and XML_FloraMV below, need a user GUID that is not blank after
			' trimming; otherwise Cancel is returned with no message. Types not listed, such as
			' the Excel, Access and MBCS file imports, skip this check.
			Select Case Me.Type
				Case clsEnums.eImportTypes.XML_Ornitho, clsEnums.eImportTypes.XML_FlorWin, clsEnums.eImportTypes.Shape_Orte, clsEnums.eImportTypes.Images, clsEnums.eImportTypes.WinArt, clsEnums.eImportTypes.Insectis, clsEnums.eImportTypes.REST_Naturgucker, clsEnums.eImportTypes.REST_Ornitho, clsEnums.eImportTypes.FILE_Beobachtungen, clsEnums.eImportTypes.REST_InSax, clsEnums.eImportTypes.MBCS_Cloud, clsEnums.eImportTypes.REST_Werbeo, clsEnums.eImportTypes.XML_FFH_Monitoring, clsEnums.eImportTypes.FFH_Monitoring_MDB, clsEnums.eImportTypes.REST_Artenfinder, clsEnums.eImportTypes.Biofliege, clsEnums.eImportTypes.DarwinCore
					If Application.User.GUID_User.Trim() = "" Then
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If
				Case clsEnums.eImportTypes.XML_FloraMV
					If Application.User.GUID_User.Trim() = "" Then
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					' XML_FloraMV is refused on any DBMS other than SQL Server, including
					' PostgreSQL and Oracle.
					If Not Application.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer Then
						MessageBox.Show("Dieser Import ist nur mit einer SQL Server Datenbank-Anbindung möglich.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If
			End Select

			Select Case Me.Type
				' Only the reference-list update gets the user-group check, and because it has its
				' own case here it is also exempt from the size limit in Case Else.
				Case clsEnums.eImportTypes.MBREF_Referenzlistenupdate
					Select Case Application.Database.DBMS
						Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
							If Application.Optionen.UserManagementSettings.UseLogin Then
								' The comparison relies on the order of the eUserGroup values:
								' any group below Erfasser_2 is refused. The check runs only on
								' SQL Server and PostgreSQL with login enabled. On other DBMS,
								' or without login, the update runs for every user.
								If Application.User.UserGroup < clsEnums.eUserGroup.Erfasser_2 Then
									MessageBox.Show("Sie besitzen keine Berechtigung für diesen Import.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
									Application.BusyEnd("Import")
									Return clsEnums.eImportResult.Cancel
								End If
							End If
					End Select

				' Tables is exempt from both the group check and the database size limit.
				Case clsEnums.eImportTypes.Tables

				Case Else
					' Every other type, including all observation imports, is blocked once
					' IsLimitReached is True.
					If Application.Version.IsLimitReached = True Then
						MessageBox.Show("Ihre Datenbank hat bereits die maximal zulässige Datenbankgröße erreicht." & vbNewLine & vbNewLine & "Sie können keine weiteren Daten in diese Datenbank importieren.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If
			End Select

			Select Case Me.Type
				' MBCS_Online and Tables need no input check at this stage.
				Case clsEnums.eImportTypes.MBCS_Online

				Case clsEnums.eImportTypes.Tables

				Case clsEnums.eImportTypes.DarwinCore
					' The Nothing test must come first, since reading Rows.Count on a missing
					' table would throw. A missing table and one with zero rows both show the same
					' message.
					If Me.Properties_Import_DarwinCore.DataTable_Occurrence Is Nothing Then
						MessageBox.Show("Es sind keine Daten für einen Import vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Me.Properties_Import_DarwinCore.DataTable_Occurrence.Rows.Count = 0 Then
						MessageBox.Show("Es sind keine Daten für einen Import vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.MBCS_File
					' The file must be named and exist even when the data already sit in Dataset.
					' A Dataset that is set must also hold at least one table, while a Dataset
					' left as Nothing passes.
					If Me._FileName.Trim() = "" Then
						MessageBox.Show("Es wurde keine Importdatei angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If IO.File.Exists(Me._FileName) = False Then
						MessageBox.Show("Die angegebene Importdatei ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Me.Properties_Import_MBCS_MultiBaseCS.Dataset IsNot Nothing Then
						If Me.Properties_Import_MBCS_MultiBaseCS.Dataset.CountTables = 0 Then
							MessageBox.Show("Es wurden keine Daten für den Import bereitgestellt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							Application.BusyEnd("Import")
							Return clsEnums.eImportResult.Cancel
						End If
					End If

				Case clsEnums.eImportTypes.MBCS_UDL
					' The database variant only needs an existing file; no Dataset check applies
					' to it.
					If Me._FileName.Trim() = "" Then
						MessageBox.Show("Es wurde keine Importdatei angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If IO.File.Exists(Me._FileName) = False Then
						MessageBox.Show("Die angegebene Importdatei ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.Images
					' Images and WinArt need at least one entry in their file lists; the entries
					' themselves are not tested for existence here.
					If Me.Properties_Import_Images.Files.Count = 0 Then
						MessageBox.Show("Es wurden keine zu importierenden Dateien angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.WinArt
					If Me.Properties_Import_WinArt.Files.Count = 0 Then
						MessageBox.Show("Es wurden keine zu importierenden Dateien angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.REST_Naturgucker
					' Each REST source first rejects blank credentials without a network call,
					' then asks the service to verify them. The services signal failure
					' differently: Naturgucker returns False, Artenfinder, Werbeo and InSax return
					' an empty string, Ornitho returns -1, and the cloud service returns any value
					' below 1.
					If Properties_Import_Naturgucker.EMailAdresse.Trim() = "" Then
						MessageBox.Show("Es wurde keine E-Mail-Adresse angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Properties_Import_Naturgucker.PasswordMD5.Trim() = "" Then
						MessageBox.Show("Es wurde kein Kennwort angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					Dim objREST As New clsREST_Naturgucker(Application)
					' Both values are trimmed before they are sent, matching the blank checks
					' above.
					If objREST.CheckLoginData(Properties_Import_Naturgucker.EMailAdresse.Trim(), Properties_Import_Naturgucker.PasswordMD5.Trim()) = False Then
						MessageBox.Show("Die angegebenen Anmeldeinformationen sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.REST_Artenfinder
					If Properties_Import_Artenfinder.Benutzername.Trim() = "" Then
						MessageBox.Show("Es wurde kein Benutzername angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Properties_Import_Artenfinder.PasswordSHA1.Trim() = "" Then
						MessageBox.Show("Es wurde kein Kennwort angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					Dim objREST As New clsREST_Artenfinder(Application)
					If objREST.CheckLoginData(Properties_Import_Artenfinder.Benutzername.Trim(), Properties_Import_Artenfinder.PasswordSHA1.Trim()) = "" Then
						MessageBox.Show("Die angegebenen Anmeldeinformationen sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.REST_Werbeo
					If Properties_Import_Werbeo.EMailAdresse.Trim() = "" Then
						MessageBox.Show("Es wurde keine E-Mail-Adresse angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Properties_Import_Werbeo.Password.Trim() = "" Then
						MessageBox.Show("Es wurde kein Kennwort angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					Dim objREST As New clsREST_Werbeo(Application)
					If objREST.CheckLoginData(Properties_Import_Werbeo.EMailAdresse.Trim(), Properties_Import_Werbeo.Password.Trim()) = "" Then
						MessageBox.Show("Die angegebenen Anmeldeinformationen sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.REST_InSax
					If Properties_Import_InSax.EMailAdresse.Trim() = "" Then
						MessageBox.Show("Es wurde keine E-Mail-Adresse angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Properties_Import_InSax.Password.Trim() = "" Then
						MessageBox.Show("Es wurde kein Kennwort angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					Dim objREST As New clsREST_InSax(Application)
					' InSax also sends ClientID, which is passed as it stands and not tested for
					' blank here.
					If objREST.CheckLoginData(Properties_Import_InSax.ClientID, Properties_Import_InSax.EMailAdresse.Trim(), Properties_Import_InSax.Password.Trim()) = "" Then
						MessageBox.Show("Die angegebenen Anmeldeinformationen sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.MBCS_Cloud
					If Properties_Import_Cloud.Username.Trim() = "" Then
						MessageBox.Show("Es wurde kein Benutzername angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Properties_Import_Cloud.Password.Trim() = "" Then
						MessageBox.Show("Es wurde kein Kennwort angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					' The inner Try turns any failure of the cloud checks into an exception saying
					' the permission could not be checked, and the outer Catch wraps it a second
					' time. The Return statements inside it leave the method normally.
					Try
						Dim objCloudService As New clsCloudService(Application)
						With objCloudService
							.Proxy = Application.Proxy.Proxy
							.IsQueryLogin = False
							.IsForSync = False
						End With

						objCloudService.Username = Properties_Import_Cloud.Username.Trim()
						objCloudService.Password = Properties_Import_Cloud.Password

						' Login must succeed before the download permission is asked; either
						' failure cancels with its own message.
						If objCloudService.CheckLoginData() < 1 Then
							MessageBox.Show("Es wurden keine gültigen Zugangsdaten für das Portal cloud.multibasecs.de angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							Application.BusyEnd("Import")
							Return clsEnums.eImportResult.Cancel
						End If

						If objCloudService.CanDownloadData() = False Then
							MessageBox.Show("Sie besitzen keine Berechtigung, Daten aus dem Portal cloud.multibasecs.de herunterzuladen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							Application.BusyEnd("Import")
							Return clsEnums.eImportResult.Cancel
						End If

						objCloudService = Nothing
					Catch ex As Exception
						Throw New Exception("Die Berechtigung für das Portal cloud.multibasecs.de konnte nicht geprüft werden.", ex)
					End Try

				Case clsEnums.eImportTypes.REST_Ornitho
					If Properties_Import_Ornitho.EMailAdresse.Trim() = "" Then
						MessageBox.Show("Es wurde keine E-Mail-Adresse angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Properties_Import_Ornitho.Password.Trim() = "" Then
						MessageBox.Show("Es wurde kein Kennwort angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					Dim objREST As New clsREST_Ornitho(Application)
					' Only the exact value -1 counts as a failed Ornitho login; any other return
					' passes.
					If objREST.CheckLoginData(Properties_Import_Ornitho.EMailAdresse.Trim(), Properties_Import_Ornitho.Password.Trim()) = -1 Then
						MessageBox.Show("Die angegebenen Anmeldeinformationen sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.XML_FFH_Monitoring
					' Nothing and an empty array are rejected separately. Testing Length on
					' Nothing would throw, so the order of the two checks matters.
					If Me._FileNames Is Nothing Then
						MessageBox.Show("Es wurde keine Importdatei angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If Me._FileNames.Length = 0 Then
						MessageBox.Show("Es wurde keine Importdatei angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case clsEnums.eImportTypes.Biofliege
					' Biofliege is checked only for a non-blank connection string, not for a file.
					If Properties_Import_Biofliege.ConnectionString.Trim() = "" Then
						MessageBox.Show("Es wurde keine Verbindung zur Biofliege-Datenbank angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

				Case Else
					' All remaining types need an existing file in _FileName. This covers the
					' Excel, XML, Shape, FILE and Access imports and the reference-list update, so
					' later FileInfo calls for Shape_Orte can rely on the file being present.
					If Me._FileName.Trim() = "" Then
						MessageBox.Show("Es wurde keine Importdatei angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

					If IO.File.Exists(Me._FileName) = False Then
						MessageBox.Show("Die angegebene Importdatei ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")
						Return clsEnums.eImportResult.Cancel
					End If

			End Select

			' The target database connection must exist. A closed one is opened here, so the later
			' count, UpdateFieldValue and Store calls find it open; other connection states are
			' left as they are.
			If Application.Database.OLEDBConnection Is Nothing Then
				MessageBox.Show("Es ist keine Verbindung zur MultiBaseCS Datenbank vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Application.BusyEnd("Import")
				Return clsEnums.eImportResult.Cancel
			End If

			If Application.Database.OLEDBConnection.State = ConnectionState.Closed Then
				Application.Database.OLEDBConnection.Open()
			End If

			If Me.Properties_Import_MBCS_MultiBaseCS.Dataset IsNot Nothing Then
				intAnzQuestionableObjects = 0
				' Counts observations dated before 1753, the lower bound of SQL Server's datetime
				' type, in both tblDaten and tblTrash of the in-memory Dataset. For example, 1 row
				' in tblDaten and 2 in tblTrash give 3, which selects the plural message showing
				' the number 3.
				intAnzQuestionableObjects += Me.Properties_Import_MBCS_MultiBaseCS.Dataset.DCount("tblDaten", "Datum < #01/01/1753#")
				intAnzQuestionableObjects += Me.Properties_Import_MBCS_MultiBaseCS.Dataset.DCount("tblTrash", "Datum < #01/01/1753#")

				' A count of 0 continues. A count of 1 and any higher count differ only in
				' singular or plural wording, and both cancel.
				Select Case intAnzQuestionableObjects
					Case 0 'Alles OK

					Case 1
						MessageBox.Show("In der Importdatei ist eine Beobachtung mit einem Datum vor 1753 enthalten. Diese kann nicht importiert werden." & vbNewLine & vbNewLine & "Bitte korrigieren Sie zunächst das Datum bei dieser Beobachtung, oder verwenden Sie nur die Felder Monat und Jahr.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")

						Return clsEnums.eImportResult.Cancel

					Case Else
						MessageBox.Show("In der Importdatei sind " & intAnzQuestionableObjects & " Beobachtungen mit einem Datum vor 1753 enthalten. Diese können nicht importiert werden." & vbNewLine & vbNewLine & "Bitte korrigieren Sie zunächst das Datum bei diesen Beobachtungen, oder verwenden Sie nur die Felder Monat und Jahr.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")

						Return clsEnums.eImportResult.Cancel
				End Select
			End If

			' The same date check runs against a source database, with the filter written for its
			' DBMS: a #..# literal for Access, DATEPART for SQL Server and YEAR() for any other.
			' For example, a Datum in the year 1700 gives 1700 < 1753 and is counted. Each count
			' passes the source's own OLEDBTransaction.
			If Me.Properties_Import_MBCS_MultiBaseCS.DataBase IsNot Nothing Then
				intAnzQuestionableObjects = 0

				Select Case Me.Properties_Import_MBCS_MultiBaseCS.DataBase.DBMS
					Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
						intAnzQuestionableObjects += Application.NetObjects.Access.DCount(Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBConnection, "*", "tblDaten", "Datum < #01/01/1753#", 0, Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBTransaction, True)
						intAnzQuestionableObjects += Application.NetObjects.Access.DCount(Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBConnection, "*", "tblTrash", "Datum < #01/01/1753#", 0, Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBTransaction, True)

					Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
						intAnzQuestionableObjects += Application.NetObjects.Access.DCount(Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBConnection, "*", "tblDaten", "DATEPART(year, Datum) < 1753", 0, Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBTransaction, True)
						intAnzQuestionableObjects += Application.NetObjects.Access.DCount(Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBConnection, "*", "tblTrash", "DATEPART(year, Datum) < 1753", 0, Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBTransaction, True)

					Case Else
						intAnzQuestionableObjects += Application.NetObjects.Access.DCount(Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBConnection, "*", "tblDaten", "YEAR(Datum) < 1753", 0, Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBTransaction, True)
						intAnzQuestionableObjects += Application.NetObjects.Access.DCount(Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBConnection, "*", "tblTrash", "YEAR(Datum) < 1753", 0, Me.Properties_Import_MBCS_MultiBaseCS.DataBase.OLEDBTransaction, True)

				End Select

				Select Case intAnzQuestionableObjects
					Case 0 'Alles OK

					Case 1
						MessageBox.Show("In der Importdatenbank ist eine Beobachtung mit einem Datum vor 1753 enthalten. Diese kann nicht importiert werden." & vbNewLine & vbNewLine & "Bitte korrigieren Sie zunächst das Datum bei dieser Beobachtung, oder verwenden Sie nur die Felder Monat und Jahr.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")

						Return clsEnums.eImportResult.Cancel

					Case Else
						MessageBox.Show("In der Importdatenbank sind " & intAnzQuestionableObjects & " Beobachtungen mit einem Datum vor 1753 enthalten. Diese können nicht importiert werden." & vbNewLine & vbNewLine & "Bitte korrigieren Sie zunächst das Datum bei diesen Beobachtungen, oder verwenden Sie nur die Felder Monat und Jahr.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Application.BusyEnd("Import")

						Return clsEnums.eImportResult.Cancel
				End Select
			End If

			' Raised only after all validation above has passed. A later Import_Start failure can
			' still return Cancel after listeners have seen this event.
			Application.RaiseEvent_ImportStarted()

			' A transaction is opened only when FailOnError or UseTransaction is set;
			' otherwise the importer writes without one. Import_Start is tried only for the
			' Server application type on SQL Server, PostgreSQL or Oracle. If it fails, the
			' call cancels before the flag reset and before any import record is stored.
			If FailOnError OrElse UseTransaction Then
				Select Case Application.Version.AppType
					Case clsEnums.eAppType.Server
						Select Case Application.Database.DBMS
							Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
								' On failure the busy state ends before the message, and Cancel is
								' returned before any transaction, flag reset or import record.
								If Application.Import_Start() = False Then
									Application.BusyEnd("Import")
									MessageBox.Show("Auf Ihrer Datenbank kann derzeit keine Transaktion gestartet werden." & vbNewLine & vbNewLine & "Bitte prüfen Sie, ob weitere Benutzer an der Datenbank angemeldet sind, oder bereits ein anderer Import läuft.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
									Return clsEnums.eImportResult.Cancel
								End If
						End Select
				End Select

				' The reference-list update opens no transaction here; the same flag condition is
				' handed to its importer as UseTransaction instead. Every other type begins a
				' transaction on Application.Database before the flag reset, which passes that
				' database's OLEDBTransaction.
				Select Case Me.Type
					Case clsEnums.eImportTypes.MBREF_Referenzlistenupdate

					Case Else
						Application.Database.BeginTransaction()
				End Select
			End If

			Select Case Me.Type
				' For the listed types the Flag_LastImport marker is cleared before new data
				' arrive. Shape_Orte, Excel_Orte, XML_FFH_Monitoring, FFH_Monitoring_MDB, MBFiles,
				' MBREF_Referenzlistenupdate and Tables leave it untouched.
				Case clsEnums.eImportTypes.XML_Ornitho, clsEnums.eImportTypes.XML_FlorWin, clsEnums.eImportTypes.XML_FloraMV, clsEnums.eImportTypes.Excel_Beobachtungen, clsEnums.eImportTypes.FischartenKataster, clsEnums.eImportTypes.Excel_BatBase, clsEnums.eImportTypes.MBCS_File, clsEnums.eImportTypes.MBCS_Online, clsEnums.eImportTypes.Images, clsEnums.eImportTypes.MDB_Beobachtungen, clsEnums.eImportTypes.WinArt, clsEnums.eImportTypes.Insectis, clsEnums.eImportTypes.MBCS_UDL, clsEnums.eImportTypes.REST_Naturgucker, clsEnums.eImportTypes.REST_Ornitho, clsEnums.eImportTypes.FILE_Beobachtungen, clsEnums.eImportTypes.REST_InSax, clsEnums.eImportTypes.MBCS_Cloud, clsEnums.eImportTypes.REST_Werbeo, clsEnums.eImportTypes.REST_Artenfinder, clsEnums.eImportTypes.Biofliege, clsEnums.eImportTypes.DarwinCore
					Select Case Application.Database.DBMS
						Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
							' The window is shown only on server DBMS, and cancelling is disabled.
							' On other DBMS, objFrmProgress stays Nothing and is passed as Nothing
							' to UpdateFieldValue.
							objFrmProgress = New NORNERIO.Standard.Components.Forms.frmProgress(False, Application.Version.AppTitle, 0, 100, 1)
							With objFrmProgress
								.Value = 0
								.AllowCancel = False
								.InfoText = "Der Importstatus wird zurückgesetzt... Bitte warten..."
								.Show(Application.System.MainWindow)
							End With
					End Select

					' Sets Flag_LastImport from 1 to 0 in tblDaten. Rows whose GUID has an entry
					' in tblLockStatus with ID_Entity 1 and ID_Locktype above 0 keep their marker.
					' The update uses the database command timeout and the current transaction, if
					' one was opened.
					Application.NetObjects.Access.UpdateFieldValue(Application.Database.OLEDBConnection, "tblDaten", "Flag_LastImport", "0", "Flag_LastImport=1 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, objFrmProgress, True)

					Select Case Application.Database.DBMS
						Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
							' Closed and disposed right after the reset, and the variable is set
							' to Nothing so the Catch block does not handle it a second time.
							If objFrmProgress IsNot Nothing Then
								objFrmProgress.CloseProgress()
								objFrmProgress.Dispose()
							End If
							objFrmProgress = Nothing
					End Select
			End Select

			' The start time is taken after validation and the flag reset, so it excludes both.
			' _Time_Ende is cleared so that an end time from an earlier run is not left in place.
			_Time_Start = Now
			_Time_Ende = Nothing

			'Log
			sbLogAction.Clear()
			' Builds a comma-separated summary of the Artenfinder filters; each part adds ", "
			' only when text already exists, so the text never starts with a comma. For example,
			' no dates, Bundesland 20016, Artentyp 2 and OverwriteData set give "Artentyp: nur
			' Pflanzen & Pilze, geänderte Beobachtungen".
			Select Case Type
				Case clsEnums.eImportTypes.REST_Artenfinder
					If Properties_Import_Artenfinder.StartDatum.HasValue = True Then
						If sbLogAction.Length > 0 Then
							sbLogAction.Append(", ")
						End If
						sbLogAction.Append("Start: " & Properties_Import_Artenfinder.StartDatum.Value.ToString("dd.MM.yyyy"))
					End If

					If Properties_Import_Artenfinder.EndDatum.HasValue = True Then
						If sbLogAction.Length > 0 Then
							sbLogAction.Append(", ")
						End If
						sbLogAction.Append("Ende: " & Properties_Import_Artenfinder.EndDatum.Value.ToString("dd.MM.yyyy"))
					End If

					' Any Bundesland value other than 20016 adds the name returned by
					' GetBundeslandName.
					If Properties_Import_Artenfinder.Bundesland <> 20016 Then
						If sbLogAction.Length > 0 Then
							sbLogAction.Append(", ")
						End If
						sbLogAction.Append("Bundesland: " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(Properties_Import_Artenfinder.Bundesland))
					End If

					' Only Artentyp 1 and 2 add text; any other value adds nothing.
					Select Case Properties_Import_Artenfinder.Artentyp
						Case 1
							If sbLogAction.Length > 0 Then
								sbLogAction.Append(", ")
							End If
							sbLogAction.Append("Artentyp: nur Tiere")
						Case 2
							If sbLogAction.Length > 0 Then
								sbLogAction.Append(", ")
							End If
							sbLogAction.Append("Artentyp: nur Pflanzen & Pilze")
					End Select

					If Properties_Import_Artenfinder.OnlyWithCoords = True Then
						If sbLogAction.Length > 0 Then
							sbLogAction.Append(", ")
						End If
						sbLogAction.Append("nur gültige Koordinaten")
					End If

					If Properties_Import_Artenfinder.OnlyArten = True Then
						If sbLogAction.Length > 0 Then
							sbLogAction.Append(", ")
						End If
						sbLogAction.Append("nur gültige Arten")
					End If

					If Properties_Import_Artenfinder.OnlyProtectedArten = True Then
						If sbLogAction.Length > 0 Then
							sbLogAction.Append(", ")
						End If
						sbLogAction.Append("nur geschütze Arten")
					End If

					If OverwriteData = True Then
						If sbLogAction.Length > 0 Then
							sbLogAction.Append(", ")
						End If
						sbLogAction.Append("geänderte Beobachtungen")
					End If
			End Select

			' Writes the start entry with a label for the type and its source, such as the file
			' name, storage ID, file count or portal. Types without a branch here, and Insectis or
			' Tables sub-types not listed, write no start entry.
			Select Case Me.Type
				Case clsEnums.eImportTypes.DarwinCore
					Application.AddLog(LogAction, "Import gestartet: Darwin Core-Archiv", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.Excel_BatBase
					Application.AddLog(LogAction, "Import gestartet: Excel-Datei (BatBase)", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.Excel_Beobachtungen
					Application.AddLog(LogAction, "Import gestartet: Excel-Datei", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.Excel_Orte
					Application.AddLog(LogAction, "Import gestartet: Excel-Datei (Orte und Gebiete)", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.FischartenKataster
					Application.AddLog(LogAction, "Import gestartet: Fischartenkataster", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.MBCS_File
					Application.AddLog(LogAction, "Import gestartet: MultiBaseCS-Datei", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.MBCS_Online
					Application.AddLog(LogAction, "Import gestartet: MultiBaseCS-Online-Speicher", "Speicher-ID: " & Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage, -1, -1)

				Case clsEnums.eImportTypes.MBCS_UDL
					Application.AddLog(LogAction, "Import gestartet: MultiBaseCS-Datenbank", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.MBFiles
					Application.AddLog(LogAction, "Import gestartet: Bilder und Dokumente", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.Shape_Orte
					' A non-blank feature set name is logged as a Geopackage import; otherwise the
					' same type is logged as a Shape file.
					If Me.Properties_Import_Shape_Orte.FeatureSetName.Trim() <> "" Then
						Application.AddLog(LogAction, "Import gestartet: Geopackage (Orte und Gebiete)", "Importdatei: " & Me._FileName & ", FeatureSet: " & Me.Properties_Import_Shape_Orte.FeatureSetName, -1, -1)
					Else
						Application.AddLog(LogAction, "Import gestartet: Shape-Datei (Orte und Gebiete)", "Importdatei: " & Me._FileName, -1, -1)
					End If

				Case clsEnums.eImportTypes.XML_FloraMV
					Application.AddLog(LogAction, "Import gestartet: XML-Datei (FloraMV)", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.XML_FlorWin
					Application.AddLog(LogAction, "Import gestartet: XML-Datei (FlorWIN)", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.XML_Ornitho
					Application.AddLog(LogAction, "Import gestartet: XML-Datei (Ornitho.de)", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.XML_FFH_Monitoring
					' One file logs its name, while several log only their count; for example, 3
					' files give "Importdateien: 3".
					If Me._FileNames.Length = 1 Then
						Application.AddLog(LogAction, "Import gestartet: XML-Datei (FFH-Monitoring)", "Importdatei: " & Me._FileNames(0), -1, -1)
					Else
						Application.AddLog(LogAction, "Import gestartet: XML-Datei (FFH-Monitoring)", "Importdateien: " & Me._FileNames.Length, -1, -1)
					End If

				Case clsEnums.eImportTypes.FFH_Monitoring_MDB
					Application.AddLog(LogAction, "Import gestartet: Access-Datenbank (FFH-Monitoring)", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.Images
					Application.AddLog(LogAction, "Import gestartet: Bilddateien", "Anzahl Bilddateien: " & Me.Properties_Import_Images.Files.Count, -1, -1)

				Case clsEnums.eImportTypes.MDB_Beobachtungen
					Application.AddLog(LogAction, "Import gestartet: Access-Datenbank", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.MBREF_Referenzlistenupdate
					Application.AddLog(LogAction, "Import gestartet: Referenzlistenupdate", "Importdatei: " & Me._FileName, -1, -1)

				Case clsEnums.eImportTypes.WinArt
					Application.AddLog(LogAction, "Import gestartet: WinArt-Datenbank", "Importdateien: " & Me.Properties_Import_WinArt.Files.Count, -1, -1)

				Case clsEnums.eImportTypes.REST_Naturgucker
					Application.AddLog(LogAction, "Import gestartet: Webservice (naturgucker.de)", "", -1, -1)

				Case clsEnums.eImportTypes.REST_Artenfinder
					Application.AddLog(LogAction, "Import gestartet: Webservice (artenfinder.net)", "", -1, -1)

				Case clsEnums.eImportTypes.REST_Werbeo
					' A blank survey name logs the portal only.
					If Me.Properties_Import_Werbeo.SurveyName.Trim() <> "" Then
						Application.AddLog(LogAction, "Import gestartet: Webservice (Werbeo)", "Portal: " & Properties_Import_Werbeo.PortalName & ", Survey: " & Me.Properties_Import_Werbeo.SurveyName, -1, -1)
					Else
						Application.AddLog(LogAction, "Import gestartet: Webservice (Werbeo)", "Portal: " & Properties_Import_Werbeo.PortalName, -1, -1)
					End If

				Case clsEnums.eImportTypes.REST_InSax
					Application.AddLog(LogAction, "Import gestartet: Webservice (Insekten-Portale, Portal: " & Properties_Import_InSax.PortalName & ")", "", -1, -1)

				Case clsEnums.eImportTypes.REST_Ornitho
					Application.AddLog(LogAction, "Import gestartet: Webservice (ornitho.de)", "", -1, -1)

				Case clsEnums.eImportTypes.MBCS_Cloud
					Application.AddLog(LogAction, "Import gestartet: Webservice (cloud.multibasecs.de)", "", -1, -1)

				Case clsEnums.eImportTypes.Insectis
					Select Case Properties_Import_Insectis.Type
						Case clsEnums.eTypeInsectis.Insectis
							Application.AddLog(LogAction, "Import gestartet: Insectis Austauschformat", "Importdatei: " & Me._FileName, -1, -1)
						Case clsEnums.eTypeInsectis.Mykis
							Application.AddLog(LogAction, "Import gestartet: Mykis Austauschformat", "Importdatei: " & Me._FileName, -1, -1)
					End Select

				Case clsEnums.eImportTypes.FILE_Beobachtungen
					' A non-blank table name is added after the file name in the log detail.
					If Me.Properties_Import_File_Beobachtungen.TableName.Trim() = "" Then
						Application.AddLog(LogAction, "Import gestartet: Datei", "Importdatei: " & Me._FileName, -1, -1)
					Else
						Application.AddLog(LogAction, "Import gestartet: Datei", "Importdatei: " & Me._FileName & ", Tabelle: " & Me.Properties_Import_File_Beobachtungen.TableName, -1, -1)
					End If

				Case clsEnums.eImportTypes.Tables
					Select Case Properties_Import_Table.Table_Type
						Case clsEnums.eInterfaceTableType.KorrekturElemente
							Application.AddLog(LogAction, "Import gestartet: Korrekturliste", "Speicher-ID: " & Properties_Import_Table.Storage_ID_Storage, -1, -1)
					End Select

				Case clsEnums.eImportTypes.Biofliege
					If Properties_Import_Biofliege.Jahr > 0 Then
						Application.AddLog(LogAction, "Import gestartet", "Jahr: " & Properties_Import_Biofliege.Jahr, -1, -1)
					Else
						Application.AddLog(LogAction, "Import gestartet", "", -1, -1)
					End If

			End Select

			Select Case Me.Type
				' These four types run without an import record, so _Import is Nothing and their
				' importers get no GUID_Import.
				Case clsEnums.eImportTypes.MBFiles, clsEnums.eImportTypes.Images, clsEnums.eImportTypes.MBREF_Referenzlistenupdate, clsEnums.eImportTypes.Tables
					blnCreateImportDataset = False
			End Select

			If blnCreateImportDataset = True Then
				' The record starts uncommitted, with Flag_Commit False, and is stamped with the
				' current time and user. FileName and DateFile are then set by type below.
				_Import = New NORNERIO.MultiBaseCS.BaseClasses.clsImport(Application)
				With Me._Import
					.ID_Importtyp = Me.Type
					.Aktenzeichen = ""
					.DateImport = Now
					.GUID_User = Application.User.GUID_User
					.ID_Vorgang = Nothing
					.Flag_Commit = False
				End With

				Select Case Me.Type
					Case clsEnums.eImportTypes.MBCS_Online
						' The storage ID serves as the name, with the trimmed remark appended
						' after a comma when it is present. No file date exists for this source.
						If Properties_Import_MBCS_MultiBaseCS.MBCSStorage_Bemerkung.Trim() <> "" Then
							_Import.FileName = Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage & ", " & Properties_Import_MBCS_MultiBaseCS.MBCSStorage_Bemerkung.Trim()
						Else
							_Import.FileName = Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage
						End If
						_Import.DateFile = Nothing

					Case clsEnums.eImportTypes.WinArt
						' Only the first WinArt file is recorded, and only when it exists; the
						' count check above ensures that item 0 is present.
						If IO.File.Exists(Me.Properties_Import_WinArt.Files.Item(0).FileName) = True Then
							_Import.FileName = Me.Properties_Import_WinArt.Files.Item(0).FileName

							objFileInfo = New IO.FileInfo(Me.Properties_Import_WinArt.Files.Item(0).FileName)
							_Import.DateFile = objFileInfo.LastWriteTime()
						End If

					Case clsEnums.eImportTypes.REST_Artenfinder
						_Import.FileName = sbLogAction.ToString()

					Case clsEnums.eImportTypes.XML_FFH_Monitoring
						' A single file records its name and write time. Several files record the
						' first name with a count and no DateFile; for example, 3 files give
						' "a.xml (+ 2)". If the first file is missing, FileName stays unset.
						If Me._FileNames.Length = 1 Then
							If IO.File.Exists(Me._FileNames(0)) = True Then
								_Import.FileName = Me._FileNames(0)

								objFileInfo = New IO.FileInfo(Me._FileNames(0))
								_Import.DateFile = objFileInfo.LastWriteTime()
							End If
						ElseIf Me._FileNames.Length > 1 Then
							If IO.File.Exists(Me._FileNames(0)) = True Then
								_Import.FileName = Me._FileNames(0) & " (+ " & (Me._FileNames.Length - 1) & ")"
							End If
						End If

					Case clsEnums.eImportTypes.FILE_Beobachtungen
						' The table name is appended in brackets while the total stays within 255
						' characters. For example, a 260-character file name with table "Daten"
						' gives 260 + 5 + 3 = 268 > 255, so the file name is cut to 255 − 5 − 3 =
						' 247 with "...". The 3 covers " (" and ")", and appending " (Daten)"
						' brings the total back to 255.
						If IO.File.Exists(Me._FileName) = True Then
							If Me.Properties_Import_File_Beobachtungen.TableName.Trim() <> "" Then
								strNewFilename = Me._FileName & " (" & Me.Properties_Import_File_Beobachtungen.TableName & ")"
								If strNewFilename.Length > 255 Then
									strNewFilename = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.GetStringWithLength(Me._FileName, 255 - Me.Properties_Import_File_Beobachtungen.TableName.Length - 3, "...")
									strNewFilename = strNewFilename & " (" & Me.Properties_Import_File_Beobachtungen.TableName & ")"
								End If
							Else
								strNewFilename = Me._FileName
							End If
							_Import.FileName = strNewFilename

							objFileInfo = New IO.FileInfo(Me._FileName)
							_Import.DateFile = objFileInfo.LastWriteTime()
						End If

					Case clsEnums.eImportTypes.Shape_Orte
						If Me.Properties_Import_Shape_Orte.FeatureSetName.Trim() <> "" Then
							_Import.FileName = Me._FileName & ", FeatureSet: " & Me.Properties_Import_Shape_Orte.FeatureSetName
						Else
							_Import.FileName = Me._FileName
						End If
						' There is no existence check here, because Shape_Orte already passed the
						' file-exists check during input validation.
						objFileInfo = New IO.FileInfo(Me._FileName)
						_Import.DateFile = objFileInfo.LastWriteTime()

					Case clsEnums.eImportTypes.Biofliege
						' Biofliege records only the year, and nothing when Jahr is 0 or less.
						If Properties_Import_Biofliege.Jahr > 0 Then
							_Import.FileName = "Jahr: " & Properties_Import_Biofliege.Jahr
						End If

					Case Else
						' The remaining types record the file and its write time only when
						' _FileName names an existing file. DarwinCore, for instance, went through
						' no file check above and may leave both unset.
						If IO.File.Exists(Me._FileName) = True Then
							_Import.FileName = Me._FileName

							objFileInfo = New IO.FileInfo(Me._FileName)
							_Import.DateFile = objFileInfo.LastWriteTime()
						End If
				End Select

				' Stored before dispatch so that its GUID_Import can be handed to the importer
				' below.
				_Import.Store()
			Else
				_Import = Nothing
			End If

			' Each branch creates its importer, keeps it in a field of this object, copies
			' ShowProgress and the settings for the type, and takes that importer's StartImport
			' result. GUID_Import is set only when an import record exists.
			Select Case Me.Type
				Case clsEnums.eImportTypes.Tables
					' Tables gets only its properties and progress setting, with no user or import
					' GUID.
					Me._Import_Table = New clsImport_Table(Application)
					With Me._Import_Table
						.Properties = Me.Properties_Import_Table
						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.DarwinCore
					Me._Import_DarwinCore = New clsImport_DarwinCore(Application)
					With Me._Import_DarwinCore
						.Properties = Me.Properties_Import_DarwinCore
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				' set aside: clsImport_Biofliege not in the build: Case clsEnums.eImportTypes.Biofliege
					' Me._Import_Biofliege = New clsImport_Biofliege(Application)
					' With Me._Import_Biofliege
						' .Properties = Me.Properties_Import_Biofliege
						' .GUID_User = Application.User.GUID_User

						' If Me._Import IsNot Nothing Then
							' .GUID_Import = Me._Import.GUID_Import
						' End If

						' .ShowProgress = Me.ShowProgress

						' objResult = .StartImport()
					' End With

				Case clsEnums.eImportTypes.FILE_Beobachtungen
					Me._Import_File_Beobachtungen = New clsImport_File_Beobachtungen(Application)
					With Me._Import_File_Beobachtungen
						.Properties = Me.Properties_Import_File_Beobachtungen
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				' set aside: clsImport_FFH_Monitoring_MDB not in the build: Case clsEnums.eImportTypes.FFH_Monitoring_MDB
					' Me._Import_FFH_Monitoring_MDB = New clsImport_FFH_Monitoring_MDB(Application)
					' With Me._Import_FFH_Monitoring_MDB
						' .FileName = Me._FileName
						' .GUID_User = Application.User.GUID_User

						' If Me._Import IsNot Nothing Then
							' .GUID_Import = Me._Import.GUID_Import
						' End If

						' .ShowProgress = Me.ShowProgress

						' objResult = .StartImport()
					' End With

				Case clsEnums.eImportTypes.XML_FFH_Monitoring
					Me._Import_FFH_Monitoring = New clsImport_FFH_Monitoring(Application)
					With Me._Import_FFH_Monitoring
						.FileNames = Me._FileNames
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.XML_FlorWin
					' FlorWin, Shape_Orte and the REST importers also receive OverwriteData; the
					' other file importers below do not.
					Me._Import_FlorWin = New clsImport_FlorWin(Application)
					With Me._Import_FlorWin
						.FileName = Me._FileName
						.OverwriteData = Me.OverwriteData
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				' set aside: clsImport_MBFiles not in the build: Case clsEnums.eImportTypes.MBFiles
					' Me._Import_MBFiles = New clsImport_MBFiles(Application)
					' With Me._Import_MBFiles
						' .FileName = Me._FileName
						' .OverwriteData = Me.OverwriteData
						' .ShowProgress = Me.ShowProgress

						' objResult = .StartImport()
					' End With

				Case clsEnums.eImportTypes.Shape_Orte
					Me._Import_Shape_Orte = New clsImport_Shape_Orte(Application)
					With Me._Import_Shape_Orte
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.FileName = Me._FileName
						.OverwriteData = Me.OverwriteData
						.Properties = Me.Properties_Import_Shape_Orte
						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.XML_FloraMV
					Me._Import_FloraMV = New clsImport_FloraMV(Application)
					With Me._Import_FloraMV
						.FileName = Me._FileName
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.Excel_Beobachtungen, clsEnums.eImportTypes.MDB_Beobachtungen
					Me._Import_Excel_Beobachtungen = New clsImport_Excel_Beobachtungen(Application)
					With Me._Import_Excel_Beobachtungen
						' Excel and Access observation imports share one importer. ImportMode is
						' written into Properties_Import_Excel_Beobachtungen before those
						' properties are passed to it.
						Select Case Me.Type
							Case clsEnums.eImportTypes.Excel_Beobachtungen
								Properties_Import_Excel_Beobachtungen.ImportMode = clsImport_Excel_Beobachtungen_Properties.eImportMode.Excel
							Case clsEnums.eImportTypes.MDB_Beobachtungen
								Properties_Import_Excel_Beobachtungen.ImportMode = clsImport_Excel_Beobachtungen_Properties.eImportMode.MDB
						End Select

						.FileName = Me._FileName
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.Properties = Me.Properties_Import_Excel_Beobachtungen
						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.Excel_Orte
					Me._Import_Excel_Orte = New clsImport_Excel_Orte(Application)
					With Me._Import_Excel_Orte
						.FileName = Me._FileName
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.Properties = Me.Properties_Import_Excel_Orte
						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				' set aside: clsImport_FischartenKataster not in the build: Case clsEnums.eImportTypes.FischartenKataster
					' Me._Import_FischartenKataster = New clsImport_FischartenKataster(Application)
					' With Me._Import_FischartenKataster
						' .GUID_User = Application.User.GUID_User

						' If Me._Import IsNot Nothing Then
							' .GUID_Import = Me._Import.GUID_Import
						' End If

						' .FileName = Me._FileName
						' .Properties = Me.Properties_Import_FischartenKataster
						' .OverwriteData = Me.OverwriteData
						' .ShowProgress = Me.ShowProgress

						' objResult = .StartImport()
					' End With

				Case clsEnums.eImportTypes.Excel_BatBase
					Me._Import_Excel_BatBase = New clsImport_Excel_BatBase(Application)
					With Me._Import_Excel_BatBase
						.FileName = Me._FileName
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_Excel_BatBase

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.MBCS_File, clsEnums.eImportTypes.MBCS_Online, clsEnums.eImportTypes.MBCS_UDL
					' The MBCS file, online and database variants share one importer and receive
					' the same file name and properties.
					Me._Import_MBCS_MultiBaseCS = New clsImport_MBCS_MultiBaseCS(Application)
					With Me._Import_MBCS_MultiBaseCS
						.FileName = Me._FileName
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_MBCS_MultiBaseCS

						objResult = .StartImport()
					End With

				' set aside: clsImport_Images not in the build: Case clsEnums.eImportTypes.Images
					' Me._Import_Images = New clsImport_Images(Application)
					' With Me._Import_Images
						' .GUID_User = Application.User.GUID_User

						' If Me._Import IsNot Nothing Then
							' .GUID_Import = Me._Import.GUID_Import
						' End If

						' .ShowProgress = Me.ShowProgress
						' .Properties = Me.Properties_Import_Images

						' objResult = .StartImport()
					' End With

				Case clsEnums.eImportTypes.MBREF_Referenzlistenupdate
					Me._Import_MBRef = New clsImport_MBRef_Referenzlistenupdate(Application)
					With Me._Import_MBRef
						' The importer is told to use a transaction when either flag is set, the
						' same condition under which other types begin one on
						' Application.Database.
						.UseTransaction = Me._UseTransaction OrElse Me.FailOnError
						.FileName = Me._FileName
						.ShowProgress = Me.ShowProgress

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.WinArt
					Me._Import_WinArt = New clsImport_WinArt(Application)
					With Me._Import_WinArt
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_WinArt

						objResult = .StartImport()
					End With

				' set aside: clsImport_Insectis not in the build: Case clsEnums.eImportTypes.Insectis
					' Me._Import_Insectis = New clsImport_Insectis(Application)
					' With Me._Import_Insectis
						' .GUID_User = Application.User.GUID_User

						' If Me._Import IsNot Nothing Then
							' .GUID_Import = Me._Import.GUID_Import
						' End If

						' .ShowProgress = Me.ShowProgress
						' .FileName = Me._FileName
						' .Properties = Me.Properties_Import_Insectis

						' objResult = .StartImport()
					' End With

				Case clsEnums.eImportTypes.REST_Naturgucker
					' Naturgucker, Artenfinder and InSax importers are kept in fields that the
					' Catch block uses to close their progress display on failure.
					Me._Import_REST_Naturgucker = New clsImport_REST_Naturgucker(Application)
					With Me._Import_REST_Naturgucker
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_Naturgucker
						.OverwriteData = Me.OverwriteData

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.REST_Artenfinder
					Me._Import_REST_Artenfinder = New clsImport_REST_Artenfinder(Application)
					With Me._Import_REST_Artenfinder
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_Artenfinder
						.OverwriteData = Me.OverwriteData

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.REST_Werbeo
					Me._Import_REST_Werbeo = New clsImport_REST_Werbeo(Application)
					With Me._Import_REST_Werbeo
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_Werbeo
						.OverwriteData = Me.OverwriteData

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.REST_InSax
					Me._Import_REST_InSax = New clsImport_REST_InSax(Application)
					With Me._Import_REST_InSax
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_InSax
						.OverwriteData = Me.OverwriteData

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.MBCS_Cloud
					Me._Import_Cloud = New clsImport_Cloud(Application)
					With Me._Import_Cloud
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_Cloud
						.OverwriteData = Me.OverwriteData

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.REST_Ornitho
					Me._Import_REST_Ornitho = New clsImport_REST_Ornitho(Application)
					With Me._Import_REST_Ornitho
						' Webservice and XML-file Ornitho imports share one importer, told apart
						' by Modus. The webservice run gets an empty FileName.
						.Modus = clsEnums.eImport_Ornitho_Modus.Webservice
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_Ornitho
						.FileName = ""
						.OverwriteData = Me.OverwriteData

						objResult = .StartImport()
					End With

				Case clsEnums.eImportTypes.XML_Ornitho
					Me._Import_REST_Ornitho = New clsImport_REST_Ornitho(Application)
					With Me._Import_REST_Ornitho
						.Modus = clsEnums.eImport_Ornitho_Modus.XMLDatei
						.GUID_User = Application.User.GUID_User

						If Me._Import IsNot Nothing Then
							.GUID_Import = Me._Import.GUID_Import
						End If

						.ShowProgress = Me.ShowProgress
						.Properties = Me.Properties_Import_Ornitho
						' The XML-file run blanks the e-mail and password on the properties it is
						' given and takes its file from the FileName property.
						.Properties.EMailAdresse = ""
						.Properties.Password = ""
						.FileName = Me.FileName
						.OverwriteData = Me.OverwriteData

						objResult = .StartImport()
					End With

				Case Else
					' Any other type, for example Images, Biofliege or Insectis, ends here with
					' Cancel, and the Finally block still ends the busy state.
					Return clsEnums.eImportResult.Cancel
			End Select

			' RollBack runs after every importer returns, whatever its result, and also in the
			' Catch block.
			RollBack()

			' A Successful result is changed to Cancel when IsCanceled is True; for example, an
			' importer that returns Successful while IsCanceled is set yields Cancel. Other
			' results pass unchanged.
			If objResult = clsEnums.eImportResult.Successful AndAlso IsCanceled Then
				objResult = clsEnums.eImportResult.Cancel
			End If

			Return objResult
		Catch ex As Exception
			' The Catch cleans up in a fixed order: busy state, RollBack, the wait-bar event, the
			' flag-reset window if it is still open, and the progress displays of the Naturgucker,
			' Artenfinder and InSax importers when those fields are set.
			Application?.BusyEnd("Import")

			RollBack()

			RaiseEvent CloseWaitBar()

			If objFrmProgress IsNot Nothing Then
				objFrmProgress.CloseProgress()
				objFrmProgress.Dispose()
				objFrmProgress = Nothing
			End If

			If Me._Import_REST_Naturgucker IsNot Nothing Then
				Me._Import_REST_Naturgucker.CloseProgress()
			End If

			If Me._Import_REST_Artenfinder IsNot Nothing Then
				Me._Import_REST_Artenfinder.CloseProgress()
			End If

			If Me._Import_REST_InSax IsNot Nothing Then
				Me._Import_REST_InSax.CloseProgress()
			End If

			' The caught exception is kept as InnerException, so the cloud-check wrapper and any
			' importer error stay reachable by callers.
			Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
		Finally
			' Runs on every exit, including the early returns that already called BusyEnd.
			Application?.BusyEnd("Import")
		End Try
	End Function

End Class
