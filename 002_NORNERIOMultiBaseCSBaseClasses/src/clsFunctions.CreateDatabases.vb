' Partial clsFunctions members that build a readable category, group and species path from a
' dotted system code, queue Oracle CLOB updates and apply them later, and turn numeric flag
' columns of a DataSet into Boolean columns. The larger part provisions SQL Server databases on
' the local MultiBaseCS instance. Each CreateAndInit routine first probes the target database with
' the regular login through ConnectDatabase, and only if that fails logs on to master as SA to
' create the database, login, user and roles. The IsMultiBase...DataBase checks recognise such a
' database by its marker table. The shared list _OracleCLOBUpdates is filled by
' OracleUpdateCLOB_Add and emptied by OracleUpdateCLOB_DoWork.
#Region "Imports"

Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums

#End Region

Partial Public Class clsFunctions

#Region "Systemsteuerung"

	''' <summary>
	''' Segment 0 of SystemCode is a Kategorie ID, segment 1 a group ID, and segments from index 3
	''' onward are species IDs; segment 2 is never read. Names found by lookup in the application
	''' database are joined with " / ". Example: "5.12.7.100.200" with ID_Art 200 gives the name of
	''' Kategorie 5, then Gruppe_wiss of group 12, then Art_Wissenschaftlich of species 100, and
	''' stops at 200.
	''' </summary>
	Public Function GetArtNodePathText(Application As clsApplication, SystemCode As String, ID_Art As Int32) As String
		' Gibt den Lokalisierungspfad (Pfad1 \Pfad2\Pfad3\...) zurück,
		' der sich aus dem übergebenen SystemCode ergibt
		'
		' Lokalisierungspfad

		Dim sPath As New StringBuilder

		Dim aCode() As String = SystemCode.Split(New Char() {"."c})
		If aCode.Length < 1 Then Return sPath.ToString
		' A non-numeric first segment, such as an empty code, yields an empty path.
		If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(aCode(0)) Then Return sPath.ToString

		Dim sCode As String = aCode(0)

		' Kategorie
		sCode = CStr(Access.DLookup(Application.Database.OLEDBConnection, "Kategorie", "tblKategorie", "ID_Kategorie=" & sCode, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True))
		' The category name always starts the path; a code with a single segment ends here.
		sPath.Append(sCode.Trim)
		If aCode.Length < 2 Then Return sPath.ToString

		' ID_Gruppe
		If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(aCode(1)) Then
			sCode = aCode(1)
			' Group 0 stands for "no group" and is skipped without a lookup.
			If sCode.Trim <> "0" Then
				sCode = CStr(Access.DLookup(Application.Database.OLEDBConnection, "Gruppe_wiss", "tblArtengruppen", "ID_Gruppe=" & sCode, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True))
				sPath.Append(" / " & sCode.Trim)
			End If
		End If

		' Arten
		For i As Int32 = 3 To aCode.Length - 1
			' Non-numeric species segments are skipped, and the loop goes on to the next segment.
			If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(aCode(i)) Then Continue For
			sCode = aCode(i)
			' Reaching the requested species ends the walk, so the path names only its ancestors,
			' and later segments are ignored.
			If CInt(sCode) = ID_Art Then Exit For
			If sCode.Trim <> "0" Then
				' Unlike the category and group lookups, a null name is mapped to "" by NZ and
				' then dropped by the check below, so no empty " / " pieces appear.
				sCode = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Access.DLookup(Application.Database.OLEDBConnection, "Art_Wissenschaftlich", "tblArten", "ID_Art=" & sCode, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
				If sCode.Trim <> "" Then
					sPath.Append(" / " & sCode.Trim)
				End If
			End If
		Next

		Return sPath.ToString

	End Function

	''' <summary>
	''' Only queues the update in memory; nothing reaches the database until OracleUpdateCLOB_DoWork
	''' runs.
	''' </summary>
	Public Sub OracleUpdateCLOB_Add(TableName As String, ColumnName As String, FieldValue As String, WhereClause As String)

		Dim tmp As New udtOracleCLOBUpdates
		tmp.TableName = TableName
		tmp.FieldName = ColumnName
		tmp.FieldValue = FieldValue
		tmp.WhereClause = WhereClause
		_OracleCLOBUpdates.Add(tmp)

	End Sub

	Public Sub OracleUpdateCLOB_Clear()

		_OracleCLOBUpdates.Clear()

	End Sub

	''' <summary>
	''' Applies the queued updates in the order they were added, all on the given connection and
	''' transaction, then empties the queue. If any update throws, Clear is not reached and the
	''' whole queue stays in place.
	''' </summary>
	Public Sub OracleUpdateCLOB_DoWork(Connetion As Object, Optional CommandTimeOut As Int32 = 0, Optional Transaction As Object = Nothing)

		For Each tmp As udtOracleCLOBUpdates In _OracleCLOBUpdates
			Access.UpdateTableCLOBItem(Connetion, tmp.TableName, tmp.FieldName, tmp.FieldValue, tmp.WhereClause, CommandTimeOut, Transaction, "")
		Next
		OracleUpdateCLOB_Clear()

	End Sub

	''' <summary>
	''' Works on the first table only. Each listed flag column that is not a String column is
	''' replaced by a Boolean column of the same name: nonzero gives True, while zero or null gives
	''' False. Example: values 1, 0 and DBNull in an Int16 column become True, False, False. The new
	''' column is appended, so its position in the table changes. The caller's FlagFields list is
	''' modified in place.
	''' </summary>
	Public Sub UpdateDataBaseFlagFields(ByRef oDataset As DataSet, Optional FlagField As String = "", Optional FlagFields As List(Of String) = Nothing)

		If oDataset Is Nothing Then Return
		If FlagFields Is Nothing Then
			FlagFields = New List(Of String)
		End If
		' The default FlagField "" means no single field is added to the list.
		If FlagField.Trim <> "" Then
			If Not FlagFields.Contains(FlagField) Then FlagFields.Add(FlagField)
		End If

		' Alle Flagfelder, die Textfelder sind, aus FlagFields entfernen
		Dim s As String
		' The list is walked backwards so that RemoveAt does not shift entries that have not been
		' visited yet.
		For i As Int32 = FlagFields.Count - 1 To 0 Step -1
			If oDataset.Tables(0).Columns.Contains(FlagFields(i)) Then
				' String-typed flag columns are left untouched because the numeric comparison
				' below does not apply to them.
				s = oDataset.Tables(0).Columns(FlagFields(i)).DataType.Name.Trim.ToUpper
				If s = "String".ToUpper Then
					FlagFields.RemoveAt(i)
				End If
			End If
		Next

		For Each sFlagField As String In FlagFields
			If oDataset.Tables(0).Columns.Contains(sFlagField) Then
				' Renaming first frees the original name for the new Boolean column.
				oDataset.Tables(0).Columns(sFlagField).ColumnName = sFlagField & "_DB"
				oDataset.Tables(0).Columns.Add(sFlagField, System.Type.GetType("System.Boolean"))
			End If
		Next

		For Each tmpRow As DataRow In oDataset.Tables(0).Rows
			For Each sFlagField As String In FlagFields
				If oDataset.Tables(0).Columns.Contains(sFlagField & "_DB") Then
					' NZ turns DBNull into 0, so null flags become False.
					tmpRow(sFlagField) = IIf(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmpRow(sFlagField & "_DB"), 0) <> 0, True, False)
				End If
			Next
		Next
		For Each sFlagField As String In FlagFields
			If oDataset.Tables(0).Columns.Contains(sFlagField & "_DB") Then
				' Dropping the renamed columns leaves only the Boolean column under the original
				' name.
				oDataset.Tables(0).Columns.Remove(sFlagField & "_DB")
			End If
		Next

	End Sub

#Region "Datenbanken anlegen"

	''' <summary>
	''' Returns True only for a SQL Server connection whose database contains the marker table
	''' MultiBaseCS_Home; every other DBMS gets False. As a side effect, a missing MultiBaseCS table
	''' with a single integer ID column is created.
	''' </summary>
	Public Function IsMultiBaseCSHomeDataBase(OleDBConnection As Object, Optional OleDBTransaction As Object = Nothing) As Object

		Dim DBMS As eDBMS
		Dim sSQL As String

		DBMS = Access.DBMS(OleDBConnection)
		Select Case DBMS

			Case eDBMS.eSQLServer
				If Access.ExistTable(OleDBConnection, "MultiBaseCS_Home", OleDBTransaction, False) = True And Access.ExistTable(OleDBConnection, "MultiBaseCS", OleDBTransaction, False) = False Then
					sSQL = "CREATE TABLE MultiBaseCS (ID " & Access.GetSQLDataType(eBasisDataTypes.System_Integer, Access.DBMS(OleDBConnection), "", 255, False, 18, 8) & ")"
					' The CREATE runs with timeout 0 and without the passed OleDBTransaction.
					Access.Execute(OleDBConnection, sSQL, 0, Nothing, True)
				End If
				Return Access.ExistTable(OleDBConnection, "MultiBaseCS_Home", OleDBTransaction, False)

		End Select

		Return False

	End Function

	''' <summary>
	''' Builds a connection to the named instance MultiBaseCS on the local machine. master always
	''' uses SA; the other databases use SA or MultiBaseCS_HomeUser depending on ConnectAsSA. An
	''' enum value not handled here leaves the catalog and credentials unset. Returns a closed
	''' connection, or Nothing with sErrorMsg set, and callers treat Nothing as "not reachable".
	''' </summary>
	Private Function ConnectDatabase(ToDataBase As clsEnums.eDatabase, ConnectAsSA As Boolean, Optional ByRef sErrorMsg As String = "") As SqlClient.SqlConnection

		Dim cnMultiBaseCS As SqlClient.SqlConnection
		Dim scsb As New SqlClient.SqlConnectionStringBuilder
		Dim sConnectionString As String = ""

		sErrorMsg = ""

		Try

			With scsb
				.DataSource = "localhost\MultiBaseCS"
				' The 3-second timeout makes the probe fail quickly when the instance or database
				' is absent.
				.ConnectTimeout = 3
				Select Case ToDataBase
					Case clsEnums.eDatabase.Master
						.InitialCatalog = "master"
						.IntegratedSecurity = False
						.UserID = "SA"
						.Password = "<PASSWORD>"
					Case clsEnums.eDatabase.MultiBaseCS
						If ConnectAsSA Then
							.InitialCatalog = "MultiBaseCS_Home"
							.IntegratedSecurity = False
							.UserID = "SA"
							.Password = "<PASSWORD>"
						Else
							.InitialCatalog = "MultiBaseCS_Home"
							.IntegratedSecurity = False
							.UserID = "MultiBaseCS_HomeUser"
							.Password = "<PASSWORD>"
						End If
					Case clsEnums.eDatabase.MultiBaseCS_BirdBaseBeringer
						If ConnectAsSA Then
							.InitialCatalog = "MultiBaseCS_BirdBaseBeringer"
							.IntegratedSecurity = False
							.UserID = "SA"
							.Password = "<PASSWORD>"
						Else
							.InitialCatalog = "MultiBaseCS_BirdBaseBeringer"
							.IntegratedSecurity = False
							.UserID = "MultiBaseCS_HomeUser"
							.Password = "<PASSWORD>"
						End If
					Case clsEnums.eDatabase.MultiBaseCS_MapData
						If ConnectAsSA Then
							.InitialCatalog = "MultiBaseCS_MapData"
							.IntegratedSecurity = False
							.UserID = "SA"
							.Password = "<PASSWORD>"
						Else
							.InitialCatalog = "MultiBaseCS_MapData"
							.IntegratedSecurity = False
							.UserID = "MultiBaseCS_HomeUser"
							.Password = "<PASSWORD>"
						End If
					Case clsEnums.eDatabase.MultiBaseCS_Referenz
						If ConnectAsSA Then
							.InitialCatalog = "MultiBaseCS_Referenz"
							.IntegratedSecurity = False
							.UserID = "SA"
							.Password = "<PASSWORD>"
						Else
							.InitialCatalog = "MultiBaseCS_Referenz"
							.IntegratedSecurity = False
							.UserID = "MultiBaseCS_HomeUser"
							.Password = "<PASSWORD>"
						End If
					Case clsEnums.eDatabase.MultiBaseCS_Lizenz
						If ConnectAsSA Then
							.InitialCatalog = "MultiBaseCS_Lizenz"
							.IntegratedSecurity = False
							.UserID = "SA"
							.Password = "<PASSWORD>"
						Else
							.InitialCatalog = "MultiBaseCS_Lizenz"
							.IntegratedSecurity = False
							.UserID = "MultiBaseCS_HomeUser"
							.Password = "<PASSWORD>"
						End If
				End Select
			End With

			sConnectionString = scsb.ConnectionString
			cnMultiBaseCS = New SqlClient.SqlConnection(sConnectionString)
			' Opening once only proves that the database can be reached; the connection is closed
			' again, so callers must reopen it before running commands.
			cnMultiBaseCS.Open()
			cnMultiBaseCS.Close()

			Return cnMultiBaseCS

		Catch ex As Exception
			sErrorMsg = ex.Message
			Return Nothing
		End Try

	End Function

	''' <summary>
	''' Creates no marker tables, unlike the Home and BirdBase variants, and gives no error text to
	''' the caller: any exception makes it return False.
	''' </summary>
	Public Function CreateAndInitDatabase_MapData() As Boolean

		Dim cnMultiBaseCS As SqlClient.SqlConnection = New SqlClient.SqlConnection
		Dim cmdMultiBaseCS As SqlClient.SqlCommand = Nothing
		Dim iAffected As Int32
		Dim iCount As Int32

		Try

			' Erst als MultiBaseCS probieren (Datenbank MultiBaseCS_MapData existiert schon)

			cnMultiBaseCS = ConnectDatabase(clsEnums.eDatabase.MultiBaseCS_MapData, ConnectAsSA:=False)
			' A successful probe means the database exists and the regular login can reach it, so
			' no provisioning is done.
			If cnMultiBaseCS IsNot Nothing Then
				Return True
			End If

			' Dann SQL-Server-Instanz MULTIBASECS durch Anmeldung als SA öffnen

			cnMultiBaseCS = ConnectDatabase(clsEnums.eDatabase.Master, ConnectAsSA:=True)
			If cnMultiBaseCS Is Nothing Then
				Return False
			End If
			' ConnectDatabase hands back a closed connection, so it has to be reopened here.
			If cnMultiBaseCS.State = ConnectionState.Closed Then
				cnMultiBaseCS.Open()
			End If

			' Datenbank MultiBaseCS_MapData anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE DATABASE MultiBaseCS_MapData", cnMultiBaseCS)
			' If the database already exists but the probe failed, for example because of the
			' login, this CREATE throws and the method returns False.
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Wiederherstellungsmodell auf SIMPLE setzen
			cmdMultiBaseCS = New SqlClient.SqlCommand("ALTER DATABASE MultiBaseCS_MapData SET RECOVERY SIMPLE", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Login anlegen und der Serverrolle sysadmin zuordnen

			cmdMultiBaseCS = New SqlClient.SqlCommand("SELECT COUNT(*) FROM sys.server_principals WHERE Name='MultiBaseCS_HomeUser'", cnMultiBaseCS)
			cmdMultiBaseCS.CommandTimeout = 500
			' Only the login creation and the sysadmin assignment depend on this count; the user
			' and role steps after it always run.
			iCount = CInt(cmdMultiBaseCS.ExecuteScalar)
			If iCount = 0 Then
				cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE LOGIN MultiBaseCS_HomeUser WITH PASSWORD='<PASSWORD>'", cnMultiBaseCS)
				iAffected = cmdMultiBaseCS.ExecuteNonQuery
				cmdMultiBaseCS = New SqlClient.SqlCommand("ALTER SERVER ROLE sysadmin ADD MEMBER MultiBaseCS_HomeUser", cnMultiBaseCS)
				iAffected = cmdMultiBaseCS.ExecuteNonQuery
			End If

			' In die Datenbank MultiBaseCS_MapData wechseln

			cmdMultiBaseCS = New SqlClient.SqlCommand("USE MultiBaseCS_MapData", cnMultiBaseCS)
			' USE switches the session of this connection, so every later command runs inside the
			' new database.
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Benutzer(CREATE LOGIN) mit Serverrolle sysadmin in Datenbank MultiBaseCS_MapData anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE USER MultiBaseCS_HomeUser", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Sicherstellen das Datenbankrolle db_owner, db_backupoperator vorhanden ist

			cmdMultiBaseCS = New SqlClient.SqlCommand("EXEC sp_addrolemember 'db_owner','MultiBaseCS_HomeUser'", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery
			cmdMultiBaseCS = New SqlClient.SqlCommand("EXEC sp_addrolemember 'db_backupoperator','MultiBaseCS_HomeUser'", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Disposing also closes the open connection.
			cnMultiBaseCS.Dispose()
			Return True

		Catch ex As Exception

			If cnMultiBaseCS IsNot Nothing Then
				cnMultiBaseCS.Dispose()
				cnMultiBaseCS = Nothing
			End If

			Return False

		End Try

	End Function

	''' <summary>
	''' Follows the same sequence as CreateAndInitDatabase_MapData for MultiBaseCS_Home. It also
	''' creates the marker tables MultiBaseCS and MultiBaseCS_Home that IsMultiBaseCSHomeDataBase
	''' looks for, and reports the failure text through sErrorMsg.
	''' </summary>
	Public Function CreateAndInitDatabase_MultiBaseCS(ByRef sErrorMsg As String) As Boolean

		Dim cnMultiBaseCS As SqlClient.SqlConnection = New SqlClient.SqlConnection
		Dim cmdMultiBaseCS As SqlClient.SqlCommand = Nothing
		Dim iAffected As Int32
		Dim iCount As Int32

		sErrorMsg = ""

		Try

			' Erst als MultiBaseCS probieren (Datenbank MultiBaseCS_Home existiert schon)

			cnMultiBaseCS = ConnectDatabase(clsEnums.eDatabase.MultiBaseCS, ConnectAsSA:=False, sErrorMsg:=sErrorMsg)
			If cnMultiBaseCS IsNot Nothing Then
				Return True
			End If

			' Dann SQL-Server-Instanz MULTIBASECS durch Anmeldung als SA öffnen

			cnMultiBaseCS = ConnectDatabase(clsEnums.eDatabase.Master, ConnectAsSA:=True)
			If cnMultiBaseCS Is Nothing Then
				' German user message: no connection to the SQL Server instance MULTIBASECS could
				' be made.
				sErrorMsg = "Es konnte keine Verbindung zur SQL-Server-Instanz MULTIBASECS hergestellt werden."
				Return False
			End If
			If cnMultiBaseCS.State = ConnectionState.Closed Then
				cnMultiBaseCS.Open()
			End If

			' Datenbank MultiBaseCS_Home anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE DATABASE MultiBaseCS_Home", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Wiederherstellungsmodell auf SIMPLE setzen
			cmdMultiBaseCS = New SqlClient.SqlCommand("ALTER DATABASE MultiBaseCS_Home SET RECOVERY SIMPLE", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Login anlegen und der Serverrolle sysadmin zuordnen

			cmdMultiBaseCS = New SqlClient.SqlCommand("SELECT COUNT(*) FROM sys.server_principals WHERE Name='MultiBaseCS_HomeUser'", cnMultiBaseCS)
			cmdMultiBaseCS.CommandTimeout = 500
			iCount = CInt(cmdMultiBaseCS.ExecuteScalar)
			If iCount = 0 Then
				cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE LOGIN MultiBaseCS_HomeUser WITH PASSWORD='<PASSWORD>'", cnMultiBaseCS)
				iAffected = cmdMultiBaseCS.ExecuteNonQuery
				cmdMultiBaseCS = New SqlClient.SqlCommand("ALTER SERVER ROLE sysadmin ADD MEMBER MultiBaseCS_HomeUser", cnMultiBaseCS)
				iAffected = cmdMultiBaseCS.ExecuteNonQuery
			End If

			' In Datenbank MultiBaseCS_Home wechseln

			cmdMultiBaseCS = New SqlClient.SqlCommand("USE MultiBaseCS_Home", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Benutzer(CREATE LOGIN) mit Serverrolle sysadmin in Datenbank MultiBaseCS_Home anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE USER MultiBaseCS_HomeUser", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Sicherstellen das Datenbankrolle db_owner, db_backupoperator vorhanden ist

			cmdMultiBaseCS = New SqlClient.SqlCommand("EXEC sp_addrolemember 'db_owner','MultiBaseCS_HomeUser'", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery
			cmdMultiBaseCS = New SqlClient.SqlCommand("EXEC sp_addrolemember 'db_backupoperator','MultiBaseCS_HomeUser'", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' JETZT Tabellen anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE TABLE MultiBaseCS (ID INT)", cnMultiBaseCS)
			' The tables are created after the USE, so they land in MultiBaseCS_Home; their
			' presence is what marks the database.
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE TABLE MultiBaseCS_Home (ID INT)", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			cnMultiBaseCS.Dispose()
			Return True

		Catch ex As Exception

			' Steps already executed are not undone. sErrorMsg receives the exception text.
			sErrorMsg = ex.Message
			If cnMultiBaseCS IsNot Nothing Then
				cnMultiBaseCS.Dispose()
				cnMultiBaseCS = Nothing
			End If

			Return False

		End Try

	End Function

	Public Function CreateAndInitDatabase_MultiBaseCS() As Boolean

		Dim sErrorMsg As String = ""
		' Convenience overload that discards the error text.
		Return CreateAndInitDatabase_MultiBaseCS(sErrorMsg)

	End Function
#End Region ' Datenbanken anlegen

#Region "MultiBaseCS_BirdBase anlegen"

	''' <summary>
	''' Same sequence as CreateAndInitDatabase_MultiBaseCS, aimed at MultiBaseCS_BirdBaseBeringer;
	''' its marker table carries the database name and is checked by
	''' IsMultiBaseCSBirdBaseBeringerDataBase.
	''' </summary>
	Public Function CreateAndInitDatabase_MultiBaseCS_BirdBase(ByRef sErrorMsg As String) As Boolean

		Dim cnMultiBaseCS As SqlClient.SqlConnection = New SqlClient.SqlConnection
		Dim cmdMultiBaseCS As SqlClient.SqlCommand = Nothing
		Dim iAffected As Int32
		Dim iCount As Int32

		sErrorMsg = ""

		Try

			' Erst als MultiBaseCS probieren (Datenbank MultiBaseCS_BirdBaseBeringer schon existent)

			cnMultiBaseCS = ConnectDatabase(clsEnums.eDatabase.MultiBaseCS_BirdBaseBeringer, ConnectAsSA:=False, sErrorMsg:=sErrorMsg)
			If cnMultiBaseCS IsNot Nothing Then
				Return True
			End If

			' Dann SQL-Server-Instanz MULTIBASECS durch Anmeldung als SA öffnen

			cnMultiBaseCS = ConnectDatabase((clsEnums.eDatabase.Master), ConnectAsSA:=True)
			If cnMultiBaseCS Is Nothing Then
				sErrorMsg = "Es konnte keine Verbindung zur SQL-Server-Instanz MULTIBASECS hergestellt werden."
				Return False
			End If
			If cnMultiBaseCS.State = ConnectionState.Closed Then
				cnMultiBaseCS.Open()
			End If

			' Datenbank MultiBaseCS_BirdBaseBeringer anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE DATABASE MultiBaseCS_BirdBaseBeringer", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Wiederherstellungsmodell auf SIMPLE setzen
			cmdMultiBaseCS = New SqlClient.SqlCommand("ALTER DATABASE MultiBaseCS_BirdBaseBeringer SET RECOVERY SIMPLE", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Login anlegen und der Serverrolle sysadmin zuordnen

			cmdMultiBaseCS = New SqlClient.SqlCommand("SELECT COUNT(*) FROM sys.server_principals WHERE Name='MultiBaseCS_HomeUser'", cnMultiBaseCS)
			cmdMultiBaseCS.CommandTimeout = 500
			iCount = CInt(cmdMultiBaseCS.ExecuteScalar)
			If iCount = 0 Then
				cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE LOGIN MultiBaseCS_HomeUser WITH PASSWORD='<PASSWORD>'", cnMultiBaseCS)
				iAffected = cmdMultiBaseCS.ExecuteNonQuery
				cmdMultiBaseCS = New SqlClient.SqlCommand("ALTER SERVER ROLE sysadmin ADD MEMBER MultiBaseCS_HomeUser", cnMultiBaseCS)
				iAffected = cmdMultiBaseCS.ExecuteNonQuery
			End If

			' In die Datenbank MultiBaseCS_BirdBaseBeringer wechseln

			cmdMultiBaseCS = New SqlClient.SqlCommand("USE MultiBaseCS_BirdBaseBeringer", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Benutzer(CREATE LOGIN) mit Serverrolle sysadmin in Datenbank MultiBaseCS_BirdBaseBeringer anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE USER MultiBaseCS_HomeUser", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Sicherstellen das Datenbankrolle db_owner, db_backupoperator vorhanden ist

			cmdMultiBaseCS = New SqlClient.SqlCommand("EXEC sp_addrolemember 'db_owner','MultiBaseCS_HomeUser'", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery
			cmdMultiBaseCS = New SqlClient.SqlCommand("EXEC sp_addrolemember 'db_backupoperator','MultiBaseCS_HomeUser'", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' JETZT Tabellen anlegen

			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE TABLE MultiBaseCS (ID INT)", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			' Together with MultiBaseCS, this table identifies the database as a BirdBaseBeringer
			' database.
			cmdMultiBaseCS = New SqlClient.SqlCommand("CREATE TABLE MultiBaseCS_BirdBaseBeringer (ID INT)", cnMultiBaseCS)
			iAffected = cmdMultiBaseCS.ExecuteNonQuery

			cnMultiBaseCS.Dispose()
			Return True

		Catch ex As Exception

			sErrorMsg = ex.Message

			If cnMultiBaseCS IsNot Nothing Then
				cnMultiBaseCS.Dispose()
				cnMultiBaseCS = Nothing
			End If

			Return False

		End Try

	End Function

	''' <summary>
	''' Convenience overload that discards the error text.
	''' </summary>
	Public Function CreateAndInitDatabase_MultiBaseCS_BirdBase() As Boolean

		Dim sErrorMsg As String = ""
		Return CreateAndInitDatabase_MultiBaseCS_BirdBase(sErrorMsg)

	End Function
#End Region ' MultiBaseCS_BirdBase anlegen

#Region "Datenbankeigenschaften"

	''' <summary>
	''' Mirrors IsMultiBaseCSHomeDataBase with MultiBaseCS_BirdBaseBeringer as the marker table. It
	''' adds a missing MultiBaseCS table and returns a boxed Boolean; any DBMS other than SQL Server
	''' gives False.
	''' </summary>
	Public Function IsMultiBaseCSBirdBaseBeringerDataBase(OleDBConnection As Object, Optional OleDBTransaction As Object = Nothing) As Object

		Dim DBMS As eDBMS
		Dim sSQL As String

		DBMS = Access.DBMS(OleDBConnection)
		Select Case DBMS

			Case eDBMS.eSQLServer
				If Access.ExistTable(OleDBConnection, "MultiBaseCS_BirdBaseBeringer", OleDBTransaction, False) = True And Access.ExistTable(OleDBConnection, "MultiBaseCS", OleDBTransaction, False) = False Then
					sSQL = "CREATE TABLE MultiBaseCS (ID " & Access.GetSQLDataType(eBasisDataTypes.System_Integer, Access.DBMS(OleDBConnection), "", 255, False, 18, 8) & ")"
					Access.Execute(OleDBConnection, sSQL, 0, Nothing, True)
				End If
				Return Access.ExistTable(OleDBConnection, "MultiBaseCS_BirdBaseBeringer", OleDBTransaction, False)

		End Select
		Return False

	End Function

	''' <summary>
	''' Delegates to Application.NetObjects.Access using the application's current connection and
	''' transaction; an empty WhereClause is passed through as is.
	''' </summary>
	Public Function GetAllValues(Application As clsApplication, TableName As String, FieldName As String, Optional WhereClause As String = "") As List(Of String)

		Return Application.NetObjects.Access.GetAllValues(Application.Database.OLEDBConnection, TableName, FieldName, WhereClause, Application.Database.OLEDBTransaction)

	End Function

	''' <summary>
	''' Same delegation as GetAllValues, for a GUID column and without a filter.
	''' </summary>
	Public Function GetAllGUIDValues(Application As clsApplication, TableName As String, GUIDFieldName As String) As List(Of String)

		Return Application.NetObjects.Access.GetAllGUIDValues(Application.Database.OLEDBConnection, TableName, GUIDFieldName, Application.Database.OLEDBTransaction)

	End Function

#End Region

#End Region ' Systemsteuerung

End Class ' clsFunctions
