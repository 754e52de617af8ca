' Holds the settings and status side of the import controller and handles cancellation for every
' format-specific importer. Application and Type are set first; Type then drives Select Case
' tables that pick the log action, whether a transaction is used, and whether several files may be
' chosen. The file name, file list, cancel flag and start/end times live in private fields that
' both the elapsed-time property and the cancel handler read. When any importer raises
' WorkCanceled, one handler does the following in order: marks the import canceled, stamps the end
' time, removes a temporary database for .mbcx input, rolls back, clears the application cache and
' writes a log entry for the type. It ends the busy state on every path, and it needs _Application
' to be set because it calls it without a check.
Partial Public Class clsImport

#Region " Instanzierungs-Optionen "

	''' <summary>
	''' Application
	''' </summary>
	Private _Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication

	''' <summary>
	''' Application
	''' </summary>
	Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
		Get
			Return _Application
		End Get
		Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
			_Application = value
		End Set
	End Property

	''' <summary>Importtyp</summary>
	Private _Type As BaseClasses.clsEnums.eImportTypes

	''' <summary>Importtyp</summary>
	Public Property Type As BaseClasses.clsEnums.eImportTypes
		Get
			Return _Type
		End Get
		Set(value As BaseClasses.clsEnums.eImportTypes)
			_Type = value
		End Set
	End Property

#End Region

#Region " Meldungen und Statuserfassung (delegate properties) "

	''' <summary>
	''' Reflects _IsCanceled, which the cancel handler sets to True before any cleanup. The handler
	''' also reads it to ignore a second cancel event.
	''' </summary>
	Public ReadOnly Property IsCanceled As Boolean
		Get
			Return _IsCanceled
		End Get
	End Property

	''' <summary>
	''' Read-only view of _IsDone; callers cannot change the done state through this property.
	''' </summary>
	Public ReadOnly Property IsDone As Boolean
		Get
			Return _IsDone
		End Get
	End Property

#End Region

#Region " Privat: Übersetzungstabellen "

	''' <summary>
	''' Maps the import type to the action written in the log. Every type not listed here,
	''' including all online imports, is logged as eOtherImport.
	''' </summary>
	Private ReadOnly Property LogAction As BaseClasses.clsEnums.eAction
		Get
			' Several import types share one action: both Excel types give eExcelImport, and the
			' three MBCS variants give eDatenbankImport. For example, Type = Shape_Orte falls to
			' Case Else, so its cancel entry is logged as eOtherImport.
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.Excel_Orte,
						BaseClasses.clsEnums.eImportTypes.Excel_Beobachtungen
					Return BaseClasses.clsEnums.eAction.eExcelImport
				Case BaseClasses.clsEnums.eImportTypes.Excel_BatBase
					Return BaseClasses.clsEnums.eAction.eExcelImportBatBase
				Case BaseClasses.clsEnums.eImportTypes.MBCS_File,
						BaseClasses.clsEnums.eImportTypes.MBCS_Online,
						BaseClasses.clsEnums.eImportTypes.MBCS_UDL
					Return BaseClasses.clsEnums.eAction.eDatenbankImport
				Case BaseClasses.clsEnums.eImportTypes.MBREF_Referenzlistenupdate
					Return BaseClasses.clsEnums.eAction.eReferenzlistenUpdate
				Case Else
					Return BaseClasses.clsEnums.eAction.eOtherImport
			End Select
		End Get
	End Property

#End Region

#Region " Privat: Statuserfassung "

	Public ReadOnly Property WorkingTime_Seconds As Long
		Get
			' Returns 0 until both stamps exist, so a running import with no end time reports zero
			' rather than the time elapsed so far. Using Or instead of OrElse is harmless here
			' because HasValue cannot throw.
			If Not _Time_Ende.HasValue Or Not _Time_Start.HasValue Then Return 0
			' Example: a start of 10:00:00 and an end of 10:02:30 give 150.
			Return DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
		End Get
	End Property

	Public Property UseTransaction As Boolean
		Get
			' The type overrides the stored flag. Every listed type forces True and REST_InSax
			' forces False. Only unlisted types, such as Shape_Orte or Tables, return what the
			' setter stored, so setting False for Excel_Orte has no effect.
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.MBREF_Referenzlistenupdate,
									BaseClasses.clsEnums.eImportTypes.Excel_BatBase,
									BaseClasses.clsEnums.eImportTypes.Excel_Beobachtungen,
									BaseClasses.clsEnums.eImportTypes.Excel_Orte,
									BaseClasses.clsEnums.eImportTypes.FischartenKataster,
									BaseClasses.clsEnums.eImportTypes.MBCS_File,
									BaseClasses.clsEnums.eImportTypes.MBCS_UDL,
									BaseClasses.clsEnums.eImportTypes.MBCS_Online,
									BaseClasses.clsEnums.eImportTypes.Images,
									BaseClasses.clsEnums.eImportTypes.MDB_Beobachtungen,
									BaseClasses.clsEnums.eImportTypes.XML_FloraMV,
									BaseClasses.clsEnums.eImportTypes.XML_FlorWin,
									BaseClasses.clsEnums.eImportTypes.XML_Ornitho,
									BaseClasses.clsEnums.eImportTypes.XML_FFH_Monitoring,
									BaseClasses.clsEnums.eImportTypes.FFH_Monitoring_MDB,
									BaseClasses.clsEnums.eImportTypes.WinArt,
									BaseClasses.clsEnums.eImportTypes.Insectis,
									BaseClasses.clsEnums.eImportTypes.MBCS_Cloud,
									BaseClasses.clsEnums.eImportTypes.REST_Naturgucker,
									BaseClasses.clsEnums.eImportTypes.REST_Artenfinder,
									BaseClasses.clsEnums.eImportTypes.REST_Ornitho,
									BaseClasses.clsEnums.eImportTypes.REST_Werbeo,
									BaseClasses.clsEnums.eImportTypes.FILE_Beobachtungen,
									BaseClasses.clsEnums.eImportTypes.Biofliege,
									BaseClasses.clsEnums.eImportTypes.DarwinCore
					Return True

				Case BaseClasses.clsEnums.eImportTypes.REST_InSax
					Return False

				Case Else
					Return _UseTransaction
			End Select
		End Get
		Set(value As Boolean)
			' The value is stored for every type but only matters for types that reach Case Else.
			' It stays in place if Type is changed later.
			_UseTransaction = value
		End Set

	End Property

	Public ReadOnly Property AllowMultiFiles As Boolean
		Get
			' Only XML_FFH_Monitoring accepts several files; every other type returns False.
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.XML_FFH_Monitoring
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Kept separately from FileName; the cancel handler's log text uses only FileName.
	''' </summary>
	Public Property FileNames As String()
		Get
			Return _FileNames
		End Get
		Set(value As String())
			_FileNames = value
		End Set
	End Property

	Public Property FileName As String
		Get
			Return _FileName
		End Get
		Set(value As String)
			' Trimmed on assignment, so the extension test and log text in the cancel handler see
			' no surrounding blanks. The value must not be Nothing, because Trim is called on it.
			_FileName = value.Trim
		End Set
	End Property

#End Region

	''' <summary>
	''' One handler for the WorkCanceled events of all the listed importers. It branches on Type
	''' rather than on the sender, so Type must match the importer that is actually running.
	''' </summary>
	Private Sub _Import_WorkCanceled() Handles _Import_Shape_Orte.WorkCanceled,
																							_Import_FloraMV.WorkCanceled,
																							_Import_Excel_Orte.WorkCanceled,
																							_Import_Shape_Orte_Transponiert.WorkCanceled,
																							_Import_Excel_BatBase.WorkCanceled,
																							_Import_REST_Naturgucker.WorkCanceled,
																							_Import_Table.WorkCanceled,
																							_Import_File_Beobachtungen.WorkCanceled,
																							_Import_Cloud.WorkCanceled,
																							_Import_REST_Werbeo.WorkCanceled,
																							_Import_REST_Ornitho.WorkCanceled,
																							_Import_DarwinCore.WorkCanceled, _Import_Excel_Beobachtungen.WorkCanceled, _Import_FFH_Monitoring.WorkCanceled, _Import_MBRef.WorkCanceled, _Import_REST_Artenfinder.WorkCanceled, _Import_REST_InSax.WorkCanceled, _Import_FlorWin.WorkCanceled, _Import_WinArt.WorkCanceled, _Import_MBCS_MultiBaseCS.WorkCanceled

		' Stays empty when either time stamp is missing, so the log messages then carry no
		' processing-time suffix.
		Dim DatenverlustString As String = ""

		Try

			' A repeated cancel event returns here, so rollback and logging happen only once. Exit
			' Sub inside Try still runs Finally, so BusyEnd is called again.
			If _IsCanceled Then Exit Sub

			' The end is stamped before the duration is built, so the logged time runs up to the
			' cancellation. WorkingTime_Seconds can become nonzero from this point on.
			_Time_Ende = Now
			_IsCanceled = True

			Dim fileExt As String

			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.MBCS_File, BaseClasses.clsEnums.eImportTypes.MBCS_UDL
					' Trimmed and lowercased, so "Daten.MBCX " still matches ".mbcx".
					fileExt = IO.Path.GetExtension(_FileName).Trim.ToLower
					If fileExt = ".mbcx" Then
						' Contains is case-sensitive, so a path written with ".MBCS" is not
						' deleted. For C:\tmp\x.mbcs, the files C:\tmp\x.mbcs and C:\tmp\x.ldb are
						' removed if they exist.
						If Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Contains(".mbcs") Then
							If IO.File.Exists(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath) Then IO.File.Delete(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath)
							If IO.File.Exists(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Replace(".mbcs", ".ldb")) Then IO.File.Delete(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Replace(".mbcs", ".ldb"))
						End If
					End If
			End Select

			If _Time_Start.HasValue AndAlso _Time_Ende.HasValue Then
				' Example: a start at 10:00:00 and an end at 10:01:15 give 75, so the suffix is ",
				' Verarbeitungszeit: 75 Sekunden".
				Dim workingSeconds As Integer = CInt(DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value))
				DatenverlustString = ", Verarbeitungszeit: " & workingSeconds & " Sekunden"
			End If

			' Called for every type, including REST_InSax, for which UseTransaction returns False.
			' If it throws, no log entry is written and the error is wrapped below.
			RollBack()
			_Application.ClearCacheData()

			' Each entry uses LogAction as its action. Most entries put NumWorkDone in the detail
			' text and pass -1 for both counters. A Type without a case, or an unmatched sub-type
			' further down, writes no entry at all.
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.DarwinCore
					_Application.AddLog(LogAction, "Import abgebrochen: Darwin Core-Archiv", NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Biofliege
					_Application.AddLog(LogAction, "Import abgebrochen: Biofliege", NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Excel_BatBase
					_Application.AddLog(LogAction, "Import abgebrochen: Excel-Datei (BatBase)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Excel_Beobachtungen
					_Application.AddLog(LogAction, "Import abgebrochen: Excel-Datei" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Excel_Orte
					_Application.AddLog(LogAction, "Import abgebrochen: Excel-Datei (Orte und Gebiete)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.FischartenKataster
					_Application.AddLog(LogAction, "Import abgebrochen: Fischartenkataster" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.MBCS_File
					' The MultiBaseCS types pass the inserted and updated counts for tblDaten from
					' the MultiBaseCS importer instead of -1. Their detail text omits NumWorkDone.
					_Application.AddLog(LogAction, "Import abgebrochen: MultiBaseCS-Datei" & DatenverlustString, "Importdatei: " & _FileName, _Import_MBCS_MultiBaseCS.Counter_Inserted(Tables.clsTables.eTables.tblDaten), _Import_MBCS_MultiBaseCS.Counter_Updated(Tables.clsTables.eTables.tblDaten))
				Case BaseClasses.clsEnums.eImportTypes.MBCS_UDL
					_Application.AddLog(LogAction, "Import abgebrochen: MultiBaseCS-Datenbank" & DatenverlustString, "Importdatei: " & _FileName, _Import_MBCS_MultiBaseCS.Counter_Inserted(Tables.clsTables.eTables.tblDaten), _Import_MBCS_MultiBaseCS.Counter_Updated(Tables.clsTables.eTables.tblDaten))
				Case BaseClasses.clsEnums.eImportTypes.MBCS_Online
					' An online import has no file name, so the storage ID identifies the source
					' instead.
					_Application.AddLog(LogAction, "Import abgebrochen: MultiBaseCS-Online-Speicher" & DatenverlustString, "Speicher-ID: " & Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage, _Import_MBCS_MultiBaseCS.Counter_Inserted(Tables.clsTables.eTables.tblDaten), _Import_MBCS_MultiBaseCS.Counter_Updated(Tables.clsTables.eTables.tblDaten))
				Case BaseClasses.clsEnums.eImportTypes.Images
					_Application.AddLog(LogAction, "Import abgebrochen: Bilder und Dokumente" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Shape_Orte
					_Application.AddLog(LogAction, "Import abgebrochen: Shape-Datei (Orte und Gebiete)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.FFH_Monitoring_MDB
					_Application.AddLog(LogAction, "Import abgebrochen: Access-Datenbank (FFH-Monitoring)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.XML_FloraMV
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (FloraMV)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.XML_FlorWin
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (FlorWIN)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.XML_Ornitho
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (Ornitho.de)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.XML_FFH_Monitoring
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (FFH-Monitoring)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Images
					_Application.AddLog(LogAction, "Import abgebrochen: Bilddateien" & DatenverlustString, "Anzahl Bilddateien: " & Properties_Import_Images.Files.Count & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.MDB_Beobachtungen
					_Application.AddLog(LogAction, "Import abgebrochen: Access-Datenbank" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.MBREF_Referenzlistenupdate
					_Application.AddLog(LogAction, "Import abgebrochen: Referenz" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.WinArt
					' WinArt logs the number of selected files rather than a single file name.
					_Application.AddLog(LogAction, "Import abgebrochen: WinArt-Datenbank" & DatenverlustString, "Importdateien: " & Properties_Import_WinArt.Files.Count & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.MBCS_Cloud
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (datenspeicher.example)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.REST_Naturgucker
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (naturgucker.de)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.REST_Artenfinder
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (artenfinder.net)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.REST_Werbeo
					' The survey appears only when it is non-blank after trimming. For example,
					' portal "A" with survey " " logs "Portal: A)".
					If Properties_Import_Werbeo.SurveyName.Trim <> "" Then
						_Application.AddLog(LogAction, "Import abgebrochen: Webservice (Werbeo, Portal: " & Properties_Import_Werbeo.PortalName & ", Survey: " & Properties_Import_Werbeo.SurveyName & ")" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
					Else
						_Application.AddLog(LogAction, "Import abgebrochen: Webservice (Werbeo, Portal: " & Properties_Import_Werbeo.PortalName & ")" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
					End If
				Case BaseClasses.clsEnums.eImportTypes.REST_InSax
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (Insekten-Portale, Portal: " & Properties_Import_InSax.PortalName & ")" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.REST_Ornitho
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (ornitho.de)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Insectis
					' The InsectIS sub-format picks the wording of the entry; any other sub-format
					' value writes nothing.
					Select Case Properties_Import_Insectis.Type
						Case clsEnums.eTypeInsectis.Insectis
							_Application.AddLog(LogAction, "Import abgebrochen: InsectIS-Austauschformat" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
						Case clsEnums.eTypeInsectis.Mykis
							_Application.AddLog(LogAction, "Import abgebrochen: MykIS-Austauschformat" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
					End Select
				Case BaseClasses.clsEnums.eImportTypes.Tables
					' Only correction lists (KorrekturElemente) are logged; other table types
					' write no entry.
					Select Case Properties_Import_Table.Table_Type
						Case BaseClasses.clsEnums.eInterfaceTableType.KorrekturElemente
							_Application.AddLog(LogAction, "Import abgebrochen: Korrekturliste" & DatenverlustString, "Speicher-ID: " & Properties_Import_Table.Storage_ID_Storage & ", " & NumWorkDone & " verarbeitet", -1, -1)
					End Select
				Case BaseClasses.clsEnums.eImportTypes.FILE_Beobachtungen
					' The table name is added only when it is set. Like DarwinCore and Biofliege,
					' this type never includes the processing-time suffix.
					If Properties_Import_File_Beobachtungen.TableName.Trim = "" Then
						_Application.AddLog(LogAction, "Import abgebrochen: Datei", "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
					Else
						_Application.AddLog(LogAction, "Import abgebrochen: Datei", "Importdatei: " & _FileName & ", Tabelle: " & Properties_Import_File_Beobachtungen.TableName & ", " & NumWorkDone & " verarbeitet", -1, -1)
					End If
			End Select

			Select Case Type
				' Drops the importer's dataset reference only for the file and online MultiBaseCS
				' types; MBCS_UDL keeps it.
				Case BaseClasses.clsEnums.eImportTypes.MBCS_File, BaseClasses.clsEnums.eImportTypes.MBCS_Online
					If Properties_Import_MBCS_MultiBaseCS.Dataset IsNot Nothing Then Properties_Import_MBCS_MultiBaseCS.Dataset = Nothing

			End Select

		Catch ex As Exception
			' Any failure is rethrown with a German message and the original as InnerException.
			' _IsCanceled is already True at this point, so a later cancel event will not retry
			' the cleanup.
			Throw New Exception("Der Abbruch des Imports konnte nicht erfolgreich beendet werden.", ex)
		Finally

			' Runs on every path, including the early Exit Sub and the rethrown exception, so the
			' busy state for "Import" always ends.
			_Application.BusyEnd("Import")

		End Try

	End Sub

End Class
