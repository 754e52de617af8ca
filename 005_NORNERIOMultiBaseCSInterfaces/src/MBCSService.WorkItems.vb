' Processes queued worker items from the application database: it collects the GUIDs of every row
' with a status below 1, then runs an import (from a file or online storage) or an export (to a
' database file, Excel or shape file) for each one, configured from the item's stored properties.
' A first pass over the GUID list only decides whether a server license check is needed. The
' second pass builds a clsImport or clsExport in the shared fields _Import and _Export, marks the
' item InWork and stores it, runs the job, and then writes the outcome status, timestamps and logs
' back to the item. An unhandled exception marks the current item as failed and stops the
' remaining items, and the Finally block logs off the session in every case.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Partial Public Class MBCSService

#Region "Private Sub DoWork_WorkItems"

	''' <summary>
	''' _WorkerItem, _Import and _Export are class-level fields that this method overwrites for each
	''' item. After an unhandled exception, the outer Catch uses _WorkerItem to mark whichever item
	''' was current at the time.
	''' </summary>
	Private Sub DoWork_WorkItems(oServiceItem As clsMBCSServiceItem)

		' Holds normalised GUID strings in the order the query returned them; both passes walk
		' this same list.
		Dim l_GUIDs As List(Of String) = New List(Of String)
		Dim ds_WorkItems As DataSet
		Dim dr_WorkItem As DataRow
		Dim sExcelFieldList As String = ""
		Dim sShapeFieldList As String = ""
		' Set by the first pass and read only when deciding whether to run the license checks.
		Dim b_AnyItemOnline_Import As Boolean = False
		' Stays True when no license check runs, so the import gate in the second pass blocks
		' nothing unless a check actually failed.
		Dim bCorrectLicenseServerApp As Boolean = True
		' Reused as the message output for the license checks and for SetImportDataBase; it is
		' logged only when non-blank.
		Dim s_Info As String = ""

		Dim bError As Boolean = False

		Try

			' Each early Return inside the Try still runs the Finally block, so Session_LogOff is
			' called even when nothing is processed.
			If _CancelRequested Then Return
			If Not oServiceItem.DoWork_WorkItems Then Return
			If oServiceItem.Application Is Nothing Then Return

			' The three empty Case branches accept those DBMS types. Any other type logs the
			' message twice (once as plain text, once flagged as an error) and returns before any
			' item is read.
			Select Case oServiceItem.Application.Database.DBMS

				Case eDBMS.eSQLServerCompact
				Case eDBMS.eSQLServer
				Case eDBMS.ePostGreSQL
				Case Else
					AddLog("DoWork_WorkItems: DBMS wird nicht unterstützt", True)
					AddLog("Error: DoWork_WorkItems: DBMS wird nicht unterstützt", True, True)
					Return

			End Select


			' A status below 1 counts as queued. Sorting by worker type, then file name, then
			' insert date fixes the processing order, so two items of the same type and file run
			' oldest first.
			ds_WorkItems = oServiceItem.Application.Database.GetDataset("SELECT GUID_WorkerItem AS GUID_WorkerItem FROM tblWorkerItems WHERE ID_Status < 1 ORDER BY ID_WorkerTyp, FileName, DateInsert")
			For Each dr_WorkItem In ds_WorkItems.Tables(0).Rows
				' NZ turns a database Null into an empty string, so rows with a Null or blank GUID
				' are skipped instead of failing in FormatGUID_Std.
				If ClsGlobalFunctions.NZ(dr_WorkItem("GUID_WorkerItem"), "").ToString.Trim = "" Then Continue For
				l_GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(ClsGlobalFunctions.NZ(dr_WorkItem("GUID_WorkerItem"), "").ToString.Trim))
			Next

			' An empty queue returns here, before AppType is changed and before any license call.
			Select Case l_GUIDs.Count
				Case 0
					Return
				Case 1
					AddLog("DoWork: WorkItems (1 Element)", True)
				Case Else
					AddLog("DoWork: WorkItems (" & l_GUIDs.Count & " Elemente)", True)
			End Select


			' First pass: this only decides whether a license is needed. It stops at the first
			' queued Import_MBCS_File item. Import_MBCS_Online items do not set the flag here, so
			' a queue holding only online imports skips the license check.
			For Each GUID In l_GUIDs

				_WorkerItem = New clsWorkerItem(oServiceItem.Application, GUID)
				' Only status exactly 0 is considered here. The query also admits negative
				' statuses, which this pass ignores but the second pass processes.
				Select Case _WorkerItem.ID_Status
					Case 0
					Case Else
						Continue For
				End Select


				Select Case _WorkerItem.ID_WorkerTyp
					Case eWorkerItemType.Import_MBCS_File
						b_AnyItemOnline_Import = True
						Exit For
				End Select

			Next

			' The server app type is set before the license calls below.
			oServiceItem.Application.Version.AppType = eAppType.Server

			'Lizenzkontrolle für Read und Write-Online-Import und Export
			If b_AnyItemOnline_Import Then
				' Each check runs only while no session exists: the database license first, then
				' the user-account license. If both leave ID_Session at 0, the license is treated
				' as missing.
				If oServiceItem.Application.System.ID_Session = 0 Then oServiceItem.Application.ServerCheckLicenseDataBase(s_Info)
				If oServiceItem.Application.System.ID_Session = 0 Then oServiceItem.Application.ServerCheckLicenseUserAccount(s_Info)
				If oServiceItem.Application.System.ID_Session = 0 Then
					AddLog("DoWork_WorkItems: Es wurde keine Lizenz für MultiBaseCS-Server konfiguriert oder die Lizenz konnte nicht abgerufen werden.", True)
					AddLog("Error: DoWork_WorkItems: Es wurde keine Lizenz für MultiBaseCS-Server konfiguriert oder die Lizenz konnte nicht abgerufen werden.", True, True)
					' Only import items are blocked by this flag; export items in the second pass
					' still run.
					bCorrectLicenseServerApp = False
				End If
			End If

			' The second pass reloads each item again and skips items no longer queued.
			For Each GUID In l_GUIDs

				' The item is reloaded so that a status change since the first pass is seen. Any
				' status of 1 or more means another run has already taken or finished it.
				_WorkerItem = New clsWorkerItem(oServiceItem.Application, GUID)
				If _WorkerItem.ID_Status >= 1 Then Continue For

				Select Case _WorkerItem.ID_WorkerTyp

					Case eWorkerItemType.Import_MBCS_File, eWorkerItemType.Import_MBCS_Online

						If Not bCorrectLicenseServerApp Then
							Continue For
						End If
						' The session is renewed before asking whether an import may start on the
						' database.
						oServiceItem.Application.Session_Renew(False)
						' When an import cannot start, the item is neither changed nor stored, so
						' its status stays queued.
						If Not oServiceItem.Application.Import_CanStart() Then
							AddLog("DoWork_WorkItems: Es konnte kein Import auf der Datenbank gestartet werden.", True)
							AddLog("Error: DoWork_WorkItems: Es konnte kein Import auf der Datenbank gestartet werden.", True, True)
							Continue For
						End If

						Select Case _WorkerItem.ID_WorkerTyp
							Case eWorkerItemType.Import_MBCS_File
								AddLog("Import gestartet: MultiBaseCS Datenbank: Dateiname: " & _WorkerItem.FileName, True)
							Case eWorkerItemType.Import_MBCS_Online
								AddLog("Import gestartet: MultiBaseCS Online-Speicher: Zugriffscode: " & _WorkerItem.ID_Storage, True)
						End Select

						' All UI output is switched off for unattended service use, and
						' FailOnError makes the import stop on the first error.
						_Import = New clsImport()
						_Import.ShowProgress = False
						_Import.Application = oServiceItem.Application
						_Import.ShowImportErrors = False
						_Import.ShowImportStat = False
						_Import.ShowImportResultMsgBox = False
						_Import.FailOnError = True


						Select Case _WorkerItem.ID_WorkerTyp

							Case eWorkerItemType.Import_MBCS_File

								_Import.FileName = _WorkerItem.FileName

								' A missing file is recorded on the item as HasError and stored. A
								' load failure in the next step, by contrast, only logs and leaves
								' the item's stored status untouched.
								If Not System.IO.File.Exists(_WorkerItem.FileName) Then
									_WorkerItem.AddLogErrorItem("Importdatei nicht vorhanden (" & _WorkerItem.FileName & ")")
									_WorkerItem.ID_Status = eWorkerItemStatus.HasError
									_WorkerItem.Store()
									AddLog("Error: DoWork_WorkItems: Importdatei nicht vorhanden (" & _WorkerItem.FileName & ")", True, True)
									AddLog("Import abgebrochen (Importfehler aufgetreten)", True)
									_Import = Nothing
									Continue For
								End If

								' Opens the import file and fills the DataBase and Dataset of the
								' MultiBaseCS import properties. Failure details arrive in s_Info.
								If Not oServiceItem.Application.NetObjects.Functions.SetImportDataBase(oServiceItem.Application, _Import.FileName, True, _Import.Properties_Import_MBCS_MultiBaseCS.DataBase, _Import.Properties_Import_MBCS_MultiBaseCS.Dataset, False, s_Info) Then
									AddLog("Error: DoWork_WorkItems: Importdatei konnte nicht geladen werden (" & _WorkerItem.FileName & ")", True, True)
									If s_Info.Trim <> "" Then AddLog("Error: DoWork_WorkItems: " & s_Info, True, True)
									AddLog("Import abgebrochen (Importfehler aufgetreten)", True)
									_Import = Nothing
									Continue For
								End If

								' Chooses the type from the trimmed, lower-cased extension. For
								' example, "data.UDL" gives ".udl", which selects MBCS_UDL; every
								' other extension, including none, selects MBCS_File.
								Select Case IO.Path.GetExtension(_Import.FileName).Trim.ToLower
									Case ".udl"
										_Import.Type = eImportTypes.MBCS_UDL
									Case Else
										_Import.Type = eImportTypes.MBCS_File
								End Select

							Case eWorkerItemType.Import_MBCS_Online
								' Online imports take their source from the storage ID and
								' password stored on the item. No file check applies to them.
								_Import.Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage = _WorkerItem.ID_Storage
								_Import.Properties_Import_MBCS_MultiBaseCS.MBCSStorage_StoragePassword = _WorkerItem.StoragePassword
								_Import.Type = eImportTypes.MBCS_Online

						End Select

						_Import.Properties_Import_MBCS_MultiBaseCS.ImportMBCEAsDataset = True
						_Import.Properties_Import_MBCS_MultiBaseCS.ImportAsBulk = True
						_Import.Properties_Import_MBCS_MultiBaseCS.CanEditLockStatus = False

						' Each option is read from the item's property bag by key. Two keys differ
						' from the option names: "ImportFFHData" feeds FFH_ImportData, and
						' "FFHZeitraumStart"/"FFHZeitraumEnde" feed the FFH_Zeitraum options.
						With _Import.Properties_Import_MBCS_MultiBaseCS
							.ChangedAtlas = _WorkerItem.GetPropertyItem_Boolean("ChangedAtlas")
							.ChangedAufnahmen = _WorkerItem.GetPropertyItem_Boolean("ChangedAufnahmen")
							.ChangedBeobachter = _WorkerItem.GetPropertyItem_Boolean("ChangedBeobachter")
							.ChangedBeobachtungen = _WorkerItem.GetPropertyItem_Boolean("ChangedBeobachtungen")
							.ChangedDetails = _WorkerItem.GetPropertyItem_Boolean("ChangedDetails")
							.NewDetails = _WorkerItem.GetPropertyItem_Boolean("NewDetails")
							.DeleteDetails = _WorkerItem.GetPropertyItem_Boolean("DeleteDetails")
							.ChangedHerkunft = _WorkerItem.GetPropertyItem_Boolean("ChangedHerkunft")
							.ChangedLiteratur = _WorkerItem.GetPropertyItem_Boolean("ChangedLiteratur")
							.ChangedOrte = _WorkerItem.GetPropertyItem_Boolean("ChangedOrte")
							.ChangedOrtsdetails = _WorkerItem.GetPropertyItem_Boolean("ChangedOrtsdetails")
							.NewOrtsdetails = _WorkerItem.GetPropertyItem_Boolean("NewOrtsdetails")
							.DeleteOrtsdetails = _WorkerItem.GetPropertyItem_Boolean("DeleteOrtsdetails")
							.ChangedSammlung = _WorkerItem.GetPropertyItem_Boolean("ChangedSammlung")
							.ChangedRegionen = _WorkerItem.GetPropertyItem_Boolean("ChangedRegionen")
							.ChangedFFHBewertung = _WorkerItem.GetPropertyItem_Boolean("ChangedFFHBewertung")
							.DisableNewOrte = _WorkerItem.GetPropertyItem_Boolean("DisableNewOrte")
							.FFH_ImportData = _WorkerItem.GetPropertyItem_Boolean("ImportFFHData")
							.ImportDeleted = _WorkerItem.GetPropertyItem_Boolean("ImportDeleted")

							.SetFlagSyncToTrue = _WorkerItem.GetPropertyItem_Boolean("SetFlagSyncToTrue")
							.CheckTargetDBEmpty = _WorkerItem.GetPropertyItem_Boolean("CheckTargetDBEmpty")
							.NoChangedGUIDHerkunft = _WorkerItem.GetPropertyItem_Boolean("NoChangedGUIDHerkunft")

							.UsedAtlas = _WorkerItem.GetPropertyItem_Boolean("UsedAtlas")
							.UsedBeobachter = _WorkerItem.GetPropertyItem_Boolean("UsedBeobachter")
							.UsedHerkunft = _WorkerItem.GetPropertyItem_Boolean("UsedHerkunft")
							.UsedOrte = _WorkerItem.GetPropertyItem_Boolean("UsedOrte")
							.UsedSammlung = _WorkerItem.GetPropertyItem_Boolean("UsedSammlung")
							.UsedRegionen = _WorkerItem.GetPropertyItem_Boolean("UsedRegionen")
							.UsedLiteratur = _WorkerItem.GetPropertyItem_Boolean("UsedLiteratur")

							.ChangedMode_OnlyNewer = _WorkerItem.GetPropertyItem_Boolean("ChangedMode_OnlyNewer")


							.FFH_Arten = _WorkerItem.GetPropertyItem_ListOfInteger("FFH_Arten")
							.FFH_LRT = _WorkerItem.GetPropertyItem_ListOfInteger("FFH_LRT")
							' A missing property yields the default given here, 0 or an empty
							' string.
							.FFH_Zeitraum_Start = _WorkerItem.GetPropertyItem_Integer("FFHZeitraumStart", 0)
							.FFH_Zeitraum_Ende = _WorkerItem.GetPropertyItem_Integer("FFHZeitraumEnde", 0)
							.FilterText = _WorkerItem.GetPropertyItem_String("FilterText", "")

						End With

						' The item is stored as InWork with its start time before the job runs, so
						' the database shows it as taken. The import itself runs after the Select,
						' in the block guarded by _Import.
						_WorkerItem.ID_Status = eWorkerItemStatus.InWork
						_WorkerItem.DateStarted = Now
						_WorkerItem.Store()

					Case eWorkerItemType.Export_MBCS_File
						' The inner Select below always matches here, because this branch handles
						' only Export_MBCS_File.
						_Export = New clsExport
						Select Case _WorkerItem.ID_WorkerTyp
							Case eWorkerItemType.Export_MBCS_File
								AddLog("Export gestartet: MultiBaseCS Datenbank: Dateiname: " & _WorkerItem.FileName, True)
						End Select
						With _Export
							.Type = eExportTypes.MBCS_MultiBaseCS
							.ShowProgress = False
							.Application = oServiceItem.Application
							.FileName = _WorkerItem.FileName
							.IsShowExportLogsForm = False
							.IsShowExportResultMsgBox = False
						End With

						' The GUID and ID filters are assigned only when the item holds entries;
						' an empty list leaves the export's own defaults in place.
						If _WorkerItem.GetGUIDs(eTables.tblDaten).Count > 0 Then _Export.Observations.GUIDs = _WorkerItem.GetGUIDs(eTables.tblDaten)
						If _WorkerItem.GetIDs(eTables.tblDaten).Count > 0 Then _Export.Observations_IDs = _WorkerItem.GetIDs(eTables.tblDaten)

						With _Export.Properties_Export_MBCS_MultiBaseCS
							.CreateIndexes = _WorkerItem.GetPropertyItem_Boolean("CreateIndexes")
							.ExportReferences = _WorkerItem.GetPropertyItem_Boolean("ExportReferences")
							.Remove_Bemerkung = _WorkerItem.GetPropertyItem_Boolean("Remove_Bemerkung")
							.Remove_Beobachter = _WorkerItem.GetPropertyItem_Boolean("Remove_Beobachter")
							.Remove_Bestimmer = _WorkerItem.GetPropertyItem_Boolean("Remove_Bestimmer")
							.Remove_Ortsbezeichnung = _WorkerItem.GetPropertyItem_Boolean("Remove_Ortsbezeichnung")
							.Remove_Zusatzfelder_IDUF = _WorkerItem.GetPropertyItem_ListOfInteger("Remove_Zusatzfelder_IDUF")
							.Remove_Zusatzfelder_UserItems = _WorkerItem.GetPropertyItem_ListOfString("Remove_Zusatzfelder_UserItems")
							.IsUseVerwendung = _WorkerItem.GetPropertyItem_Boolean("IsUseVerwendung")
							.IsExportBehoerdenintern = _WorkerItem.GetPropertyItem_Boolean("IsExportBehoerdenintern")
							.ExportDocuments_ToFile = _WorkerItem.GetPropertyItem_Boolean("ExportDocuments_ToFile")
							' This value is read through the untyped GetPropertyItem, unlike the
							' typed getters around it.
							.ExportDocuments_FileName = _WorkerItem.GetPropertyItem("ExportDocuments_FileName")
							.ExportDeleted_Beobachtungen = _WorkerItem.GetPropertyItem_Boolean("ExportDeleted_Beobachtungen")
							.ExportDeleted_Masterdata = _WorkerItem.GetPropertyItem_Boolean("ExportDeleted_Masterdata")
							.ExportKorrekturElemente = _WorkerItem.GetPropertyItem_Boolean("ExportKorrekturElemente")
							.FFH_ExportData = _WorkerItem.GetPropertyItem_Boolean("FFH_ExportData")
							.FFH_ExportBeobachtungen = _WorkerItem.GetPropertyItem_Boolean("FFH_ExportBeobachtungen")
							.FFH_ExportSelectedOrte = _WorkerItem.GetPropertyItem_Boolean("FFH_ExportSelectedOrte")
							.FFH_Arten = _WorkerItem.GetPropertyItem_ListOfInteger("FFH_Arten")
							.FFH_LRT = _WorkerItem.GetPropertyItem_ListOfInteger("FFH_LRT")
							.FFH_Zeitraum_Start = _WorkerItem.GetPropertyItem_Integer("FFHZeitraumStart", 0)
							.FFH_Zeitraum_Ende = _WorkerItem.GetPropertyItem_Integer("FFHZeitraumEnde", 0)
							.FFH_Bundesland = _WorkerItem.GetPropertyItem_Integer("FFH_Bundesland", 0)
							.LockStatus_Beobachtungen = _WorkerItem.GetPropertyItem_Boolean("LockStatus_Beobachtungen")
							.LockStatus_OrteUndGebiete = _WorkerItem.GetPropertyItem_Boolean("LockStatus_OrteUndGebiete")
							.LockStatus_Beobachter = _WorkerItem.GetPropertyItem_Boolean("LockStatus_Beobachter")
							.LockStatus_Herkunft = _WorkerItem.GetPropertyItem_Boolean("LockStatus_Herkunft")

							.MasterData_OnlyUsed_Atlas = _WorkerItem.GetPropertyItem_Boolean("MasterData_OnlyUsed_Atlas")
							.MasterData_OnlyUsed_Beobachter = _WorkerItem.GetPropertyItem_Boolean("MasterData_OnlyUsed_Beobachter")
							.MasterData_OnlyUsed_Herkunft = _WorkerItem.GetPropertyItem_Boolean("MasterData_OnlyUsed_Herkunft")
							.MasterData_OnlyUsed_OrteUndGebiete = _WorkerItem.GetPropertyItem_Boolean("MasterData_OnlyUsed_OrteUndGebiete")
							.MasterData_OnlyUsed_Sammlung = _WorkerItem.GetPropertyItem_Boolean("MasterData_OnlyUsed_Sammlung")
							.MasterData_OnlyUsed_Regionen = _WorkerItem.GetPropertyItem_Boolean("MasterData_OnlyUsed_Regionen")
							.MasterData_OnlyUsed_Literatur = _WorkerItem.GetPropertyItem_Boolean("MasterData_OnlyUsed_Literatur")

						End With

						' The master-data GUID lists are set on the shared Application object
						' rather than on _Export, so they remain set there after this item
						' finishes.
						oServiceItem.Application.Set_GUID_Atlas_Export(_WorkerItem.GetPropertyItem_ListOfString("GUID_Atlas_Export"))
						oServiceItem.Application.Set_GUID_Beobachter_Export(_WorkerItem.GetPropertyItem_ListOfString("GUID_Beobachter_Export"))
						oServiceItem.Application.Set_GUID_Orte_Export(_WorkerItem.GetPropertyItem_ListOfString("GUID_Orte_Export"))
						oServiceItem.Application.Set_GUID_Herkunft_Export(_WorkerItem.GetPropertyItem_ListOfString("GUID_Herkunft_Export"))
						oServiceItem.Application.Set_GUID_Sammlung_Export(_WorkerItem.GetPropertyItem_ListOfString("GUID_Sammlung_Export"))
						oServiceItem.Application.Set_GUID_Regionen_Export(_WorkerItem.GetPropertyItem_ListOfString("GUID_Regionen_Export"))
						oServiceItem.Application.Set_GUID_Literatur_Export(_WorkerItem.GetPropertyItem_ListOfString("GUID_Literatur_Export"))

						_WorkerItem.ID_Status = eWorkerItemStatus.InWork
						_WorkerItem.DateStarted = Now
						_WorkerItem.Store()

					' Same setup as the database export, plus a coordinate system (EPSG, default
					' 0) and a field list taken from the "ExcelFieldList" property.
					Case eWorkerItemType.Export_Excel_Beobachtungen
						AddLog("Export gestartet: Excel (Beobachtungen): Dateiname: " & _WorkerItem.FileName, True)

						_Export = New clsExport
						With _Export
							.Type = eExportTypes.Excel_Beobachtungen
							.ShowProgress = False
							.Application = oServiceItem.Application
							.FileName = _WorkerItem.FileName
							.IsShowExportLogsForm = False
							.IsShowExportResultMsgBox = False
						End With

						If _WorkerItem.GetGUIDs(eTables.tblDaten).Count > 0 Then _Export.Observations.GUIDs = _WorkerItem.GetGUIDs(eTables.tblDaten)
						If _WorkerItem.GetIDs(eTables.tblDaten).Count > 0 Then _Export.Observations_IDs = _WorkerItem.GetIDs(eTables.tblDaten)

						_Export.EPSG = _WorkerItem.GetPropertyItem_Integer("EPSG", 0)
						With _Export.Properties_Export_Excel_Beobachtungen
							.IsUseVerwendung = _WorkerItem.GetPropertyItem_Boolean("IsUseVerwendung")
							.IsExportBehoerdenintern = _WorkerItem.GetPropertyItem_Boolean("IsExportBehoerdenintern")
							.IsUseHerausgabe = _WorkerItem.GetPropertyItem_Boolean("IsUseHerausgabe")
						End With

						sExcelFieldList = _WorkerItem.GetPropertyItem_String("ExcelFieldList", "")

						' The Excel field list text is parsed into the ShapeFieldList of the Excel
						' properties. An empty or unparsable text gives a count of 0.
						_Export.Properties_Export_Excel_Beobachtungen.ShapeFieldList = New NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList(_WorkerItem.Application)
						_Export.Properties_Export_Excel_Beobachtungen.ShapeFieldList.FromText(sExcelFieldList)

						' Without fields, the item is stored as HasError and _Export is disposed
						' and cleared. Continue For then skips the run block below.
						If _Export.Properties_Export_Excel_Beobachtungen.ShapeFieldList.Count = 0 Then
							_WorkerItem.ID_Status = eWorkerItemStatus.HasError
							_WorkerItem.AddLogErrorItem("Es sind keine Exportfelder definiert")
							_WorkerItem.Store()
							_Export.Dispose()
							_Export = Nothing
							AddLog("Export abgebrochen (Exportfehler aufgetreten)", True)
							Continue For
						End If

						_WorkerItem.ID_Status = eWorkerItemStatus.InWork
						_WorkerItem.DateStarted = Now
						_WorkerItem.Store()

					' Mirrors the Excel branch but reads "ShapeFieldList" and also takes the
					' accuracy settings and a GeoPackage layer name.
					Case eWorkerItemType.Export_Shape_Beobachtungen
						AddLog("Export gestartet: Shape-Datei (Beobachtungen): Dateiname: " & _WorkerItem.FileName, True)

						_Export = New clsExport
						With _Export
							.Type = eExportTypes.Shape_Beobachtungen
							.ShowProgress = False
							.Application = oServiceItem.Application
							.FileName = _WorkerItem.FileName
							.IsShowExportLogsForm = False
							.IsShowExportResultMsgBox = False
						End With

						If _WorkerItem.GetGUIDs(eTables.tblDaten).Count > 0 Then _Export.Observations.GUIDs = _WorkerItem.GetGUIDs(eTables.tblDaten)
						If _WorkerItem.GetIDs(eTables.tblDaten).Count > 0 Then _Export.Observations_IDs = _WorkerItem.GetIDs(eTables.tblDaten)

						_Export.EPSG = _WorkerItem.GetPropertyItem_Integer("EPSG", 0)
						With _Export.Properties_Export_Shape_Beobachtungen
							.IsUseVerwendung = _WorkerItem.GetPropertyItem_Boolean("IsUseVerwendung")
							.IsExportBehoerdenintern = _WorkerItem.GetPropertyItem_Boolean("IsExportBehoerdenintern")
							.IsUseHerausgabe = _WorkerItem.GetPropertyItem_Boolean("IsUseHerausgabe")

							' Both accuracy values default to 0 when the property is absent.
							.FehlendeGenauigkeit = _WorkerItem.GetPropertyItem_Integer("FehlendeGenauigkeit", 0)
							.Genauigkeit = _WorkerItem.GetPropertyItem_Integer("Genauigkeit", 0)
							.Geopackage_LayerName = _WorkerItem.GetPropertyItem_String("Geopackage_LayerName", "")
						End With

						sShapeFieldList = _WorkerItem.GetPropertyItem_String("ShapeFieldList", "")

						_Export.Properties_Export_Shape_Beobachtungen.ShapeFieldList = New NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList(_WorkerItem.Application)
						_Export.Properties_Export_Shape_Beobachtungen.ShapeFieldList.FromText(sShapeFieldList)

						If _Export.Properties_Export_Shape_Beobachtungen.ShapeFieldList.Count = 0 Then
							_WorkerItem.ID_Status = eWorkerItemStatus.HasError
							_WorkerItem.AddLogErrorItem("Es sind keine Exportfelder definiert")
							_WorkerItem.Store()
							_Export.Dispose()
							_Export = Nothing
							AddLog("Export abgebrochen (Exportfehler aufgetreten)", True)
							Continue For
						End If

						_WorkerItem.ID_Status = eWorkerItemStatus.InWork
						_WorkerItem.DateStarted = Now
						_WorkerItem.Store()

				End Select

				' Run phase: each Case branch fills only one of _Export or _Import, and both are
				' reset to Nothing after use, so at most one of the next two blocks does work for
				' an item.
				If Not _Export Is Nothing Then

					Try
						' A False return and a thrown exception both count as failure. An
						' exception records its message and one level of inner exception on the
						' item.
						bError = Not _Export.StartExport("", False)
					Catch ex As Exception
						_WorkerItem.AddLogErrorItem(ex.Message)
						If Not ex.InnerException Is Nothing Then
							_WorkerItem.AddLogErrorItem(ex.InnerException.Message)
						End If
						bError = True
					End Try

					' Export error entries are copied onto the item even on success, so a
					' successful item can still carry error messages.
					If Not bError Then
						_WorkerItem.ID_Status = eWorkerItemStatus.HasDone
						_WorkerItem.DateFinished = Now
						_WorkerItem.GUID_Export = _Export.GUID_Export
						_WorkerItem.LogItems = _Export.ExportStatLogs
						For Each ClsLogItem As clsLogItem In _Export.ExportErrors
							_WorkerItem.AddLogErrorItem(ClsLogItem.ErrorMsg)
						Next
						AddLog("Export abgeschlossen (Status: erfolgreich)", True)
					Else
						' On failure, DateFinished is not set and no export logs are copied.
						_WorkerItem.ID_Status = eWorkerItemStatus.HasError
						AddLog("Export abgebrochen (Exportfehler aufgetreten)", True)
					End If
					' Stored once for both outcomes, then the export is disposed so the next item
					' starts with _Export as Nothing.
					_WorkerItem.Store()
					_Export.Dispose()
					_Export = Nothing
				End If
				If Not _Import Is Nothing Then
					Dim ds_Stat As DataSet
					Try
						' Successful and NoImportData both end as HasDone with the same log
						' transfer and differ only in the service log text. Any result not listed
						' leaves the status InWork, as stored before the run.
						Select Case _Import.StartImport()
							Case clsEnums.eImportResult.Successful

								_WorkerItem.ID_Status = eWorkerItemStatus.HasDone
								_WorkerItem.DateFinished = Now
								_WorkerItem.GUID_Import = _Import.GUID_Import
								_WorkerItem.LogItems = _Import.ImportStatLogs

								For Each ClsLogItem As clsLogItem In _Import.ImportErrors
									_WorkerItem.AddLogErrorItem(ClsLogItem.ErrorMsg)
								Next

								' Only the first table of each statistics dataset is kept. A
								' Nothing dataset leaves LogUpdates or LogInserts unchanged.
								ds_Stat = _Import.ImportStatChangedItems_Dataset
								If Not ds_Stat Is Nothing Then
									_WorkerItem.LogUpdates = ds_Stat.Tables(0)
								End If

								ds_Stat = _Import.ImportStatInfoItems_Dataset
								If Not ds_Stat Is Nothing Then
									_WorkerItem.LogInserts = ds_Stat.Tables(0)
								End If

								AddLog("Import abgeschlossen (Status: erfolgreich)", True)

							Case clsEnums.eImportResult.NoImportData

								_WorkerItem.ID_Status = eWorkerItemStatus.HasDone
								_WorkerItem.DateFinished = Now
								_WorkerItem.GUID_Import = _Import.GUID_Import
								_WorkerItem.LogItems = _Import.ImportStatLogs

								For Each ClsLogItem As clsLogItem In _Import.ImportErrors
									_WorkerItem.AddLogErrorItem(ClsLogItem.ErrorMsg)
								Next

								ds_Stat = _Import.ImportStatChangedItems_Dataset
								If Not ds_Stat Is Nothing Then
									_WorkerItem.LogUpdates = ds_Stat.Tables(0)
								End If

								ds_Stat = _Import.ImportStatInfoItems_Dataset
								If Not ds_Stat Is Nothing Then
									_WorkerItem.LogInserts = ds_Stat.Tables(0)
								End If

								AddLog("Import abgeschlossen (Status: keine Daten importiert)", True)

							' A cancelled import sets Pending rather than an error status and
							' copies no logs.
							Case clsEnums.eImportResult.Cancel
								_WorkerItem.ID_Status = eWorkerItemStatus.Pending
								AddLog("Import abgebrochen", True)
							' On an import error, only the error entries are copied; no finish
							' date or statistics are recorded.
							Case clsEnums.eImportResult.ImportError
								_WorkerItem.ID_Status = eWorkerItemStatus.HasError
								For Each ClsLogItem As clsLogItem In _Import.ImportErrors
									_WorkerItem.AddLogErrorItem(ClsLogItem.ErrorMsg)
								Next
								AddLog("Import abgebrochen (Importfehler aufgetreten)", True)

						End Select

					Catch ex As Exception
						_WorkerItem.AddLogErrorItem(ex.Message)
						If Not ex.InnerException Is Nothing Then
							_WorkerItem.AddLogErrorItem(ex.InnerException.Message)
						End If
						_WorkerItem.ID_Status = eWorkerItemStatus.HasError
						bError = True
					End Try
					' A single Store persists every outcome, including the exception path, and
					' then _Import is cleared for the next item.
					_WorkerItem.Store()
					_Import = Nothing
				End If

			Next

		Catch ex As Exception
			' Reached only from code outside the inner Try blocks. It marks the most recently
			' loaded item as failed and abandons all remaining GUIDs for this run.
			If Not _WorkerItem Is Nothing Then
				_WorkerItem.AddLogErrorItem(ex.Message)
				_WorkerItem.ID_Status = eWorkerItemStatus.HasError
				_WorkerItem.Store()
			End If
			AddLog("Error: DoWork_WorkItems: " & ClsGlobalFunctions.GetExceptionText(ex), True, True)
			AddLog("Bearbeitung abgebrochen (Fehler aufgetreten)", True)

		Finally
			' Runs after every return path and after exceptions, so a session opened by the
			' license checks or by Session_Renew is always logged off.
			If Not oServiceItem.Application Is Nothing Then oServiceItem.Application.Session_LogOff()
		End Try

	End Sub

#End Region

End Class
