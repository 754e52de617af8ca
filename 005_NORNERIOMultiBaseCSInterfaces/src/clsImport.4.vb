Partial Public Class clsImport

#Region " Instanzierungs-Optionen "

	Private _SkipDataMaintenance As Boolean

	Public Property SkipDataMaintenance As Boolean
		Get
			Return _SkipDataMaintenance
		End Get
		Set(value As Boolean)
			_SkipDataMaintenance = value
		End Set
	End Property

	''' <summary>
	''' Ladebalken anzeigen, wenn mglich ?
	''' </summary>
	Private _ShowProgress As Boolean

	''' <summary>
	''' Showing a progressbar, if possible
	''' </summary>
	Public Property ShowProgress As Boolean
		Get
			Return _ShowProgress
		End Get
		Set(value As Boolean)
			_ShowProgress = value
		End Set
	End Property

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

	''' <summary>
	''' Window-Handle der Oberfläche
	''' </summary>
	Private _hWndOwner As Int32
	''' <summary>
	''' Window-Handle der Oberfläche
	''' </summary>
	Public Property hWndOwner As Integer
		Get
			Return _hWndOwner
		End Get
		Set(value As Integer)
			_hWndOwner = value
		End Set
	End Property


	''' <summary>
	''' Parameter: Transaktion zurückrollen
	''' </summary>
	Private _RollBackTransaction As Boolean

	''' <summary>
	''' Parameter: Transaktion zurückrollen
	''' </summary>
	Public Property RollBackTransaction As Boolean
		Get
			Return _RollBackTransaction
		End Get
		Set(value As Boolean)
			_RollBackTransaction = value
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

	''' <summary>Überschreiben von Datensätzen erlaubt ?</summary>
	Private _OverwriteData As Boolean

	''' <summary>Überschreiben von Datensätzen erlaubt ?</summary>
	Public Property OverwriteData As Boolean
		Get
			Return _OverwriteData
		End Get
		Set(value As Boolean)
			_OverwriteData = value
		End Set
	End Property

	''' <summary>
	''' Fehlerfall: Detaillierte Fehlermeldungen anzeigen ?
	''' </summary>
	Private _ShowImportErrors As Boolean

	''' <summary>
	''' Fehlerfall: Detaillierte Fehlermeldungen anzeigen ?
	''' </summary>
	Public Property ShowImportErrors As Boolean
		Get
			Return _ShowImportErrors
		End Get
		Set(value As Boolean)
			_ShowImportErrors = value
		End Set
	End Property

	''' <summary>
	''' Import-Statistik anzeigen?
	''' </summary>
	Private _ShowImportStat As Boolean

	''' <summary>
	''' Import-Statistik anzeigen?
	''' </summary>
	Public Property ShowImportStat As Boolean
		Get
			Return _ShowImportStat
		End Get
		Set(value As Boolean)
			_ShowImportStat = value
		End Set
	End Property

	''' <summary>
	''' Abschließend Import-Ergebnis anzeigen ?
	''' </summary>
	Private _ShowImportResultMsgBox As Boolean

	''' <summary>
	''' Abschließend Import-Ergebnis anzeigen ?
	''' </summary>
	Public Property ShowImportResultMsgBox As Boolean
		Get
			Return _ShowImportResultMsgBox
		End Get
		Set(value As Boolean)
			_ShowImportResultMsgBox = value
		End Set
	End Property

	''' <summary>
	''' Rollback bei Fehler ?
	''' </summary>
	Private _FailOnError As Boolean

	''' <summary>
	''' Rollback bei Fehler ?
	''' </summary>
	Public Property FailOnError As Boolean
		Get
			Return _FailOnError
		End Get
		Set(value As Boolean)
			_FailOnError = value
		End Set
	End Property

	Private _Properties_Import_Cloud As clsImport_Cloud_Properties

	Public Property Properties_Import_Cloud As clsImport_Cloud_Properties
		Get
			Return _Properties_Import_Cloud
		End Get
		Set(value As clsImport_Cloud_Properties)
			_Properties_Import_Cloud = value
		End Set
	End Property

	Private _Properties_Import_Werbeo As clsImport_REST_Werbeo_Properties
	Public Property Properties_Import_Werbeo As clsImport_REST_Werbeo_Properties
		Get
			Return _Properties_Import_Werbeo
		End Get
		Set(value As clsImport_REST_Werbeo_Properties)
			_Properties_Import_Werbeo = value
		End Set
	End Property

	Private _Properties_Import_Naturgucker As clsImport_REST_Naturgucker_Properties
	Public Property Properties_Import_Naturgucker As clsImport_REST_Naturgucker_Properties
		Get
			Return _Properties_Import_Naturgucker
		End Get
		Set(value As clsImport_REST_Naturgucker_Properties)
			_Properties_Import_Naturgucker = value
		End Set
	End Property

	Private _Properties_Import_Artenfinder As clsImport_REST_Artenfinder_Properties
	Public Property Properties_Import_Artenfinder As clsImport_REST_Artenfinder_Properties
		Get
			Return _Properties_Import_Artenfinder
		End Get
		Set(value As clsImport_REST_Artenfinder_Properties)
			_Properties_Import_Artenfinder = value
		End Set
	End Property

	Private _Properties_Import_InSax As clsImport_REST_InSax_Properties
	Public Property Properties_Import_InSax As clsImport_REST_InSax_Properties
		Get
			Return _Properties_Import_InSax
		End Get
		Set(value As clsImport_REST_InSax_Properties)
			_Properties_Import_InSax = value
		End Set
	End Property

	Private _Properties_Import_Ornitho As clsImport_REST_Ornitho_Properties

	Public Property Properties_Import_Ornitho As clsImport_REST_Ornitho_Properties
		Get
			Return _Properties_Import_Ornitho
		End Get
		Set(value As clsImport_REST_Ornitho_Properties)
			_Properties_Import_Ornitho = value
		End Set
	End Property

	Private _Properties_Import_Insectis As clsImport_Insectis_Properties
	Public Property Properties_Import_Insectis As clsImport_Insectis_Properties
		Get
			Return _Properties_Import_Insectis
		End Get
		Set(value As clsImport_Insectis_Properties)
			_Properties_Import_Insectis = value
		End Set
	End Property

	Private _Properties_Import_WinArt As clsImport_WinArt_Properties
	Public Property Properties_Import_WinArt As clsImport_WinArt_Properties
		Get
			Return _Properties_Import_WinArt
		End Get
		Set(value As clsImport_WinArt_Properties)
			_Properties_Import_WinArt = value
		End Set
	End Property

	Private _Properties_Import_Images As clsImport_Images_Properties
	Public Property Properties_Import_Images As clsImport_Images_Properties
		Get
			Return _Properties_Import_Images
		End Get
		Set(value As clsImport_Images_Properties)
			_Properties_Import_Images = value
		End Set
	End Property

	''' <summary>
	''' Parameter: Import aus einer anderen MBCS-Datenbank
	''' </summary>
	Private _Properties_Import_MBCS_MultiBaseCS As clsImport_MBCS_MultiBaseCS_Properties

	''' <summary>
	''' Parameter: Import aus einer anderen MBCS-Datenbank
	''' </summary>
	Public Property Properties_Import_MBCS_MultiBaseCS As clsImport_MBCS_MultiBaseCS_Properties
		Get
			Return _Properties_Import_MBCS_MultiBaseCS
		End Get
		Set(value As clsImport_MBCS_MultiBaseCS_Properties)
			_Properties_Import_MBCS_MultiBaseCS = value
		End Set
	End Property

	Private _Properties_Import_Shape_Orte As clsImport_Shape_Orte_Properties

	Public Property Properties_Import_Shape_Orte As clsImport_Shape_Orte_Properties
		Get
			Return _Properties_Import_Shape_Orte
		End Get
		Set(value As clsImport_Shape_Orte_Properties)
			_Properties_Import_Shape_Orte = value
		End Set
	End Property

	Private _Properties_Import_Excel_Orte As clsImport_Excel_Orte_Properties

	Public Property Properties_Import_Excel_Orte As clsImport_Excel_Orte_Properties
		Get
			Return _Properties_Import_Excel_Orte
		End Get
		Set(value As clsImport_Excel_Orte_Properties)
			_Properties_Import_Excel_Orte = value
		End Set
	End Property

	Private _Properties_Import_Shape_Orte_Transponiert As clsImport_Shape_Orte_Transponiert_Properties

	Public Property Properties_Import_Shape_Orte_Transponiert As clsImport_Shape_Orte_Transponiert_Properties
		Get
			Return _Properties_Import_Shape_Orte_Transponiert
		End Get
		Set(value As clsImport_Shape_Orte_Transponiert_Properties)
			_Properties_Import_Shape_Orte_Transponiert = value
		End Set
	End Property

	Private _Properties_Import_FischartenKataster As clsImport_FischartenKataster_Properties

	Public Property Properties_Import_FischartenKataster As clsImport_FischartenKataster_Properties
		Get
			Return _Properties_Import_FischartenKataster
		End Get
		Set(value As clsImport_FischartenKataster_Properties)
			_Properties_Import_FischartenKataster = value
		End Set
	End Property

	Private _Properties_Import_Excel_BatBase As clsImport_Excel_BatBase_Properties

	Public Property Properties_Import_Excel_BatBase As clsImport_Excel_BatBase_Properties
		Get
			Return _Properties_Import_Excel_BatBase
		End Get
		Set(value As clsImport_Excel_BatBase_Properties)
			_Properties_Import_Excel_BatBase = value
		End Set
	End Property

	Private _Properties_Import_Excel_Beobachtungen As clsImport_Excel_Beobachtungen_Properties

	Public Property Properties_Import_Excel_Beobachtungen As clsImport_Excel_Beobachtungen_Properties
		Get
			Return _Properties_Import_Excel_Beobachtungen
		End Get
		Set(value As clsImport_Excel_Beobachtungen_Properties)
			_Properties_Import_Excel_Beobachtungen = value
		End Set
	End Property

	Private _Properties_Import_Table As clsImport_Table_Properties

	Public Property Properties_Import_Table As clsImport_Table_Properties
		Get
			Return _Properties_Import_Table
		End Get
		Set(value As clsImport_Table_Properties)
			_Properties_Import_Table = value
		End Set
	End Property

	''' <summary>
	''' Parameter: Import einer Datei
	''' </summary>
	Private _Properties_Import_File_Beobachtungen As clsImport_File_Beobachtungen_Properties

	''' <summary>
	''' Parameter: Import einer Datei
	''' </summary>
	Public Property Properties_Import_File_Beobachtungen As clsImport_File_Beobachtungen_Properties
		Get
			Return _Properties_Import_File_Beobachtungen
		End Get
		Set(value As clsImport_File_Beobachtungen_Properties)
			_Properties_Import_File_Beobachtungen = value
		End Set
	End Property

	Private _Properties_Import_Biofliege As clsImport_Biofliege_Properties

	Public Property Properties_Import_Biofliege As clsImport_Biofliege_Properties
		Get
			Return _Properties_Import_Biofliege
		End Get
		Set(value As clsImport_Biofliege_Properties)
			_Properties_Import_Biofliege = value
		End Set
	End Property

	Private _Properties_Import_DarwinCore As clsImport_DarwinCore_Properties

	Public Property Properties_Import_DarwinCore As clsImport_DarwinCore_Properties
		Get
			Return _Properties_Import_DarwinCore
		End Get
		Set(value As clsImport_DarwinCore_Properties)
			_Properties_Import_DarwinCore = value
		End Set
	End Property

#End Region

#Region " Meldungen und Statuserfassung (delegate properties) "

	''' <summary>
	''' Becomes True only inside the cancel handler and is not reset in this class.
	''' </summary>
	Public ReadOnly Property IsCanceled As Boolean
		Get
			Return _IsCanceled
		End Get
	End Property

	Public ReadOnly Property IsDone As Boolean
		Get
			Return _IsDone
		End Get
	End Property


#End Region

#Region " Privat: Übersetzungstabellen "

	''' <summary>
	''' Maps the import type to the action written in the log. Every type not listed here,
	''' including all online imports, is logged as ImportOrteUndGebiete.
	''' </summary>
	Private ReadOnly Property LogAction As BaseClasses.clsEnums.eAction
		Get
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.ExcelOrte,
						BaseClasses.clsEnums.eImportTypes.ExcelBeob
					Return BaseClasses.clsEnums.eAction.ImportExcel
				Case BaseClasses.clsEnums.eImportTypes.ExcelBatBase
					Return BaseClasses.clsEnums.eAction.ImportBatBase
				Case BaseClasses.clsEnums.eImportTypes.MultiBasecsFile,
						BaseClasses.clsEnums.eImportTypes.MultiBaseCS_RemoteStorage,
						BaseClasses.clsEnums.eImportTypes.MultiBaseCS_LocalStorage
					Return BaseClasses.clsEnums.eAction.ImportMBCS
				Case BaseClasses.clsEnums.eImportTypes.ReferenceFile
					Return BaseClasses.clsEnums.eAction.ImportReference
				Case Else
					Return BaseClasses.clsEnums.eAction.ImportOrteUndGebiete
			End Select
		End Get
	End Property

#End Region

#Region " Privat: Statuserfassung "

	Public ReadOnly Property WorkingTime_Seconds As Long
		Get
			' Returns 0 until both the start and the end time are set. For example, a start at
			' 10:00:00 and an end at 10:01:30 give 90.
			If Not _Time_Ende.HasValue Or Not _Time_Start.HasValue Then Return 0
			Return DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
		End Get
	End Property

	''' <summary>
	''' The listed types always return True and OnlineInSax always returns False. The setter
	''' only affects types that reach Case Else. For example, setting False while Type is
	''' ExcelBeob still reads True.
	''' </summary>
	Public Property UseTransaction As Boolean
		Get
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.ReferenceFile,
									BaseClasses.clsEnums.eImportTypes.ExcelBatBase,
									BaseClasses.clsEnums.eImportTypes.ExcelBeob,
									BaseClasses.clsEnums.eImportTypes.ExcelOrte,
									BaseClasses.clsEnums.eImportTypes.FischartenKataster,
									BaseClasses.clsEnums.eImportTypes.MultiBasecsFile,
									BaseClasses.clsEnums.eImportTypes.MultiBaseCS_LocalStorage,
									BaseClasses.clsEnums.eImportTypes.MultiBaseCS_RemoteStorage,
									BaseClasses.clsEnums.eImportTypes.Images,
									BaseClasses.clsEnums.eImportTypes.Access,
									BaseClasses.clsEnums.eImportTypes.FloraMV,
									BaseClasses.clsEnums.eImportTypes.FlorWin,
									BaseClasses.clsEnums.eImportTypes.OrnitZoischXML,
									BaseClasses.clsEnums.eImportTypes.FFH_Monitoring,
									BaseClasses.clsEnums.eImportTypes.FFH_Monitoring_MDB,
									BaseClasses.clsEnums.eImportTypes.WinArtDB,
									BaseClasses.clsEnums.eImportTypes.InsectisAusAustauschformat,
									BaseClasses.clsEnums.eImportTypes.OnlineDatabaseCloud,
									BaseClasses.clsEnums.eImportTypes.OnlineNaturgucker,
									BaseClasses.clsEnums.eImportTypes.OnlineArtenfinder,
									BaseClasses.clsEnums.eImportTypes.OnlineOrnitho,
									BaseClasses.clsEnums.eImportTypes.OnlineWerbeo,
									BaseClasses.clsEnums.eImportTypes.ImportFile,
									BaseClasses.clsEnums.eImportTypes.Biofliege,
									BaseClasses.clsEnums.eImportTypes.DarwinCore
					Return True

				Case BaseClasses.clsEnums.eImportTypes.OnlineInSax
					Return False

				Case Else
					Return _UseTransaction
			End Select
		End Get
		Set(value As Boolean)
			_UseTransaction = value
		End Set

	End Property


	''' <summary>
	''' Only FFH_Monitoring accepts several files. Every other type returns False.
	''' </summary>
	Public ReadOnly Property AllowMultiFiles As Boolean
		Get
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.FFH_Monitoring
					Return True
			End Select
			Return False
		End Get
	End Property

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
			' The value is stored trimmed, so "  a.xlsx " is stored as "a.xlsx". Assigning
			' Nothing throws a NullReferenceException.
			_FileName = value.Trim
		End Set
	End Property

#End Region


	''' <summary>
	''' Runs for the WorkCanceled event of every import object. The _IsCanceled check makes the
	''' cleanup and the log entry happen once per run, even if several events arrive. BusyEnd in
	''' Finally still runs on every call.
	''' </summary>
	Private Sub _Import_WorkCanceled() Handles _Import_Images.WorkCanceled,
																							_Import_FlorWin.WorkCanceled,
																							_Import_MBFiles.WorkCanceled,
																							_Import_Shape_Orte.WorkCanceled,
																							_Import_FloraMV.WorkCanceled,
																							_Import_FFH_Monitoring.WorkCanceled,
																							_Import_FFH_Monitoring_MDB.WorkCanceled,
																							_Import_Excel_Beobachtungen.WorkCanceled,
																							_Import_Excel_Orte.WorkCanceled,
																							_Import_Shape_Orte_Transponiert.WorkCanceled,
																							_Import_FischartenKataster.WorkCanceled,
																							_Import_Excel_BatBase.WorkCanceled,
																							_Import_MBCS_MultiBaseCS.WorkCanceled,
																							_Import_MBRef.WorkCanceled,
																							_Import_WinArt.WorkCanceled,
																							_Import_Insectis.WorkCanceled,
																							_Import_REST_Naturgucker.WorkCanceled,
																							_Import_REST_Ornitho.WorkCanceled,
																							_Import_Table.WorkCanceled,
																							_Import_File_Beobachtungen.WorkCanceled,
																							_Import_REST_InSax.WorkCanceled,
																							_Import_Cloud.WorkCanceled,
																							_Import_REST_Werbeo.WorkCanceled,
																							_Import_REST_Artenfinder.WorkCanceled,
																							_Import_Biofliege.WorkCanceled,
																							_Import_DarwinCore.WorkCanceled

		Dim DatenverlustString As String = ""

		Try

			' Exit Sub inside Try still goes through Finally, so a repeated cancel event ends
			' the busy state "Import" again without logging twice.
			If _IsCanceled Then Exit Sub

			' The end time and the flag are set before any cleanup. That way
			' WorkingTime_Seconds and IsCanceled report the cancel even if a later step
			' throws.
			_Time_Ende = Now
			_IsCanceled = True

			Dim fileExt As String

			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.MultiBasecsFile, BaseClasses.clsEnums.eImportTypes.MultiBaseCS_LocalStorage
					' For these two types _FileName must be set, because Trim is called on the
					' result of GetExtension.
					fileExt = IO.Path.GetExtension(_FileName).Trim.ToLower
					' Only an .mbcx source leaves a separate .mbcs database at DataBasePath.
					' That file is deleted here along with the .ldb file of the same name.
					If fileExt = ".mbcx" Then
						' Contains is case-sensitive, so a path spelled ".MBCS" is left in
						' place.
						If Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Contains(".mbcs") Then
							If IO.File.Exists(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath) Then IO.File.Delete(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath)
							' Replace changes every ".mbcs" in the path. For example,
							' "C:\Temp\Import.mbcs" becomes "C:\Temp\Import.ldb".
							If IO.File.Exists(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Replace(".mbcs", ".ldb")) Then IO.File.Delete(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Replace(".mbcs", ".ldb"))
						End If
					End If
			End Select

			' If the run was cancelled before _Time_Start was set, the suffix stays empty and
			' the log text carries no time. For example, a start at 10:00:00 and a cancel at
			' 10:01:30 give ", Verarbeitungszeit: 90 Sekunden".
			If _Time_Start.HasValue AndAlso _Time_Ende.HasValue Then
				Dim workingSeconds As Integer = CInt(DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value))
				DatenverlustString = ", Verarbeitungszeit: " & workingSeconds & " Sekunden"
			End If

			' The rollback runs before the cache is cleared, so anything read after the clear
			' comes from the rolled-back database state.
			RollBack()
			_Application.ClearCacheData()

			' Each type gets its own log text. A type without a case here writes no log entry.
			' The same holds for InsectIS with any other eTypeInsectis value and for
			' CorrectionList with any other table type.
			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.DarwinCore
					' Darwin Core, Biofliege and ImportFile entries carry no processing time.
					_Application.AddLog(LogAction, "Import abgebrochen: Darwin Core-Archiv", NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Biofliege
					_Application.AddLog(LogAction, "Import abgebrochen: Biofliege", NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.ExcelBatBase
					_Application.AddLog(LogAction, "Import abgebrochen: Excel-Datei (BatBase)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.ExcelBeob
					_Application.AddLog(LogAction, "Import abgebrochen: Excel-Datei" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.ExcelOrte
					_Application.AddLog(LogAction, "Import abgebrochen: Excel-Datei (Orte und Gebiete)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.FischartenKataster
					_Application.AddLog(LogAction, "Import abgebrochen: Fischartenkataster" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.MultiBasecsFile
					' The MBCS types pass the inserted and updated counts for Beobachtungen.
					' All other cases pass -1 for both.
					_Application.AddLog(LogAction, "Import abgebrochen: MultiBaseCS-Datei" & DatenverlustString, "Importdatei: " & _FileName, _Import_MBCS_MultiBaseCS.Counter_Inserted(Tables.clsTables.eTables.Beobachtungen), _Import_MBCS_MultiBaseCS.Counter_Updated(Tables.clsTables.eTables.Beobachtungen))
				Case BaseClasses.clsEnums.eImportTypes.MultiBaseCS_LocalStorage
					_Application.AddLog(LogAction, "Import abgebrochen: MultiBaseCS-Datenbank" & DatenverlustString, "Importdatei: " & _FileName, _Import_MBCS_MultiBaseCS.Counter_Inserted(Tables.clsTables.eTables.Beobachtungen), _Import_MBCS_MultiBaseCS.Counter_Updated(Tables.clsTables.eTables.Beobachtungen))
				Case BaseClasses.clsEnums.eImportTypes.MultiBaseCS_RemoteStorage
					' Remote storage has no local file, so the storage ID is logged instead of
					' _FileName.
					_Application.AddLog(LogAction, "Import abgebrochen: MultiBaseCS-Online-Speicher" & DatenverlustString, "Speicher-ID: " & Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage, _Import_MBCS_MultiBaseCS.Counter_Inserted(Tables.clsTables.eTables.Beobachtungen), _Import_MBCS_MultiBaseCS.Counter_Updated(Tables.clsTables.eTables.Beobachtungen))
				Case BaseClasses.clsEnums.eImportTypes.PdfDokumente
					_Application.AddLog(LogAction, "Import abgebrochen: Bilder und Dokumente" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.ShapeOrte
					_Application.AddLog(LogAction, "Import abgebrochen: Shape-Datei (Orte und Gebiete)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.FFH_Monitoring_MDB
					_Application.AddLog(LogAction, "Import abgebrochen: Access-Datenbank (FFH-Monitoring)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.FloraMV
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (FloraMV)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.FlorWin
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (FlorWIN)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.OrnitZoischXML
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (Ornitho.de)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.FFH_Monitoring
					_Application.AddLog(LogAction, "Import abgebrochen: XML-Datei (FFH-Monitoring)" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Images
					' Properties_Import_Images must be set for an Images cancel, because its
					' file count goes into the log.
					_Application.AddLog(LogAction, "Import abgebrochen: Bilddateien" & DatenverlustString, "Anzahl Bilddateien: " & Properties_Import_Images.Files.Count & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.Access
					_Application.AddLog(LogAction, "Import abgebrochen: Access-Datenbank" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.ReferenceFile
					_Application.AddLog(LogAction, "Import abgebrochen: Referenz" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.WinArtDB
					' Properties_Import_WinArt must be set for a WinArtDB cancel, because its
					' file count is logged instead of _FileName.
					_Application.AddLog(LogAction, "Import abgebrochen: WinArt-Datenbank" & DatenverlustString, "Importdateien: " & Properties_Import_WinArt.Files.Count & ", " & NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.OnlineDatabaseCloud
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (datenspeicher.example)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.OnlineNaturgucker
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (naturgucker.de)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.OnlineArtenfinder
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (artenfinder.net)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.OnlineWerbeo
					' SurveyName must not be Nothing. If it is blank, only the portal name is
					' logged.
					If Properties_Import_Werbeo.SurveyName.Trim <> "" Then
						_Application.AddLog(LogAction, "Import abgebrochen: Webservice (Werbeo, Portal: " & Properties_Import_Werbeo.PortalName & ", Survey: " & Properties_Import_Werbeo.SurveyName & ")" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
					Else
						_Application.AddLog(LogAction, "Import abgebrochen: Webservice (Werbeo, Portal: " & Properties_Import_Werbeo.PortalName & ")" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
					End If
				Case BaseClasses.clsEnums.eImportTypes.OnlineInSax
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (Insekten-Portale, Portal: " & Properties_Import_InSax.PortalName & ")" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.OnlineOrnitho
					_Application.AddLog(LogAction, "Import abgebrochen: Webservice (ornitho.de)" & DatenverlustString, NumWorkDone & " verarbeitet", -1, -1)
				Case BaseClasses.clsEnums.eImportTypes.InsectisAusAustauschformat
					Select Case Properties_Import_Insectis.Type
						Case clsEnums.eTypeInsectis.Insectis
							_Application.AddLog(LogAction, "Import abgebrochen: InsectIS-Austauschformat" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
						Case clsEnums.eTypeInsectis.Mykis
							_Application.AddLog(LogAction, "Import abgebrochen: MykIS-Austauschformat" & DatenverlustString, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
					End Select
				Case BaseClasses.clsEnums.eImportTypes.CorrectionList
					Select Case Properties_Import_Table.Table_Type
						Case BaseClasses.clsEnums.eInterfaceTableType.VerschiedeneKorrekturen
							_Application.AddLog(LogAction, "Import abgebrochen: Korrekturliste" & DatenverlustString, "Speicher-ID: " & Properties_Import_Table.Storage_ID_Storage & ", " & NumWorkDone & " verarbeitet", -1, -1)
					End Select
				Case BaseClasses.clsEnums.eImportTypes.ImportFile
					' TableName must not be Nothing. If it is blank, the table part is left
					' out of the log text.
					If Properties_Import_File_Beobachtungen.TableName.Trim = "" Then
						_Application.AddLog(LogAction, "Import abgebrochen: Datei", "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
					Else
						_Application.AddLog(LogAction, "Import abgebrochen: Datei", "Importdatei: " & _FileName & ", Tabelle: " & Properties_Import_File_Beobachtungen.TableName & ", " & NumWorkDone & " verarbeitet", -1, -1)
					End If
			End Select

			Select Case Type
				Case BaseClasses.clsEnums.eImportTypes.MultiBasecsFile, BaseClasses.clsEnums.eImportTypes.MultiBaseCS_RemoteStorage
					' The dataset is released only for file and remote-storage imports.
					' LocalStorage keeps its Dataset.
					If Properties_Import_MBCS_MultiBaseCS.Dataset IsNot Nothing Then Properties_Import_MBCS_MultiBaseCS.Dataset = Nothing

			End Select

		Catch ex As Exception
			' Every failure during cleanup is rethrown with the original exception as
			' InnerException. The busy state is still ended in Finally first.
			Throw New Exception("Der Abbruch des Imports konnte nicht erfolgreich beendet werden.", ex)
		Finally

			' This runs on every path: normal end, early exit on a repeated cancel, and a
			' failed cleanup.
			_Application.BusyEnd("Import")

		End Try

	End Sub

End Class
