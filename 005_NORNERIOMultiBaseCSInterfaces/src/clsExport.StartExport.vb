' Checks the settings for the export type in _Type, clears the way for the output, logs the start,
' stores an export record where the type needs one, and then hands the work to an exporter object
' built for that type. Control passes in a fixed order through one Select Case on _Type for each
' step: input checks, handling of an existing target file, the log entry, the choice whether to
' store a clsExport record, and dispatch. Every dispatch branch fills its exporter from shared
' fields such as _Observations, _FileName, _EPSG, _ShowProgress and the matching properties
' object. It returns False when StartExport fails and otherwise returns the result of DoExport.
' The busy indicator is started once, ended on each early return after that point, and ended again
' in Finally.
Option Explicit On

Partial Public Class clsExport

#Region "Public Function ..."
	''' <summary>
	''' Returns False when a check fails, when an export is already running, when the exporter's
	''' StartExport fails, or when no exporter exists for _Type. Otherwise it returns whatever the
	''' exporter's DoExport returns. bSoftwareTest is only copied into _IsTestlauf for the exporters
	''' and the rest of the class to read. On an exception, sError receives the inner message and a
	''' wrapping exception is thrown. sError is also passed to DoExport for Excel_Beobachtungen and
	''' for Shape_Beobachtungen/GeoPackage_Beobachtungen.
	''' </summary>
	Public Function StartExport(Optional ByRef sError As String = "",
								 Optional ByVal bSoftwareTest As Boolean = False) As Boolean

		' Holds a display label for the log text. It is set for XML_Beobachtungen and reused for
		' most BirdBase subtypes. It stays empty when no inner case matches.
		Dim sXMLType As String = ""
		' Starts True so that an export record is stored. It is set False only for the types
		' listed in the select before the record is created.
		Dim blnStart As Boolean = True
		Dim blnError As Boolean = False

		' Any exception, including the NullReferenceException that .Trim raises on a Nothing
		' string in the checks below, goes to the Catch. The Catch ends the busy state, copies the
		' message into sError and rethrows it wrapped. Finally then ends the busy state once more.
		Try

			' A zero _Type returns at once, before maintenance, validation or the busy state, so
			' nothing has to be undone.
			If _Type = 0 Then Return False
			'-------------------------------------------------------------------
			If Application.Database.DataMaintenanceRequired Then
				' Maintenance runs before any setting is checked. It therefore runs even when a
				' check below rejects the export and the method returns False.
				With New BaseClasses.clsDataMaintenance(Application)
					.ClearWorkItems()

					' The pass is set not to do all work items, to show progress, and not to show
					' a result summary. DoWork then runs synchronously before the checks continue.
					.IsDoAllWorkItems = False
					.IsShowProgress = True
					.IsShowResult = False

					' set aside: eWorkItems declares no ObservationSpecies_AutoRare: .SetWorkItemEnabled(BaseClasses.clsDataMaintenance.eWorkItems.ObservationSpecies_AutoRare, True)
					.DoWork()
				End With
			End If

			'-------------------------------------------------------------------
			_IsTestlauf = bSoftwareTest
			'-------------------------------------------------------------------
			'-----------------------------------------------------------------------------------
			Select Case _Type
				' Table needs neither a file name nor credentials at this stage, so it passes
				' straight through.
				Case BaseClasses.clsEnums.eExportTypes.Table
					'nothing
				Case BaseClasses.clsEnums.eExportTypes.MBCS_Online
					' MBCS_Online is refused only when the open database uses SQL Server Compact.
					' Every other DBMS value falls through with no check.
					Select Case _App.Database.DBMS
						Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
							MessageBox.Show("Ein Export in den MultiBaseCS-Onlinespeicher aus einer MBCS-Datenbank ist nicht möglich.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
					End Select
				Case BaseClasses.clsEnums.eExportTypes.BirdBase
					' The two SDF subtypes write to two separate files, so both
					' FileName_Beringungen and FileName_Wiederfunde must be non-blank, and
					' _FileName is not checked for them. Every other BirdBase subtype needs only
					' _FileName.
					With Properties_Export_BirdBase
						Select Case .Export_Type
							Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF,
								 BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF_4
								' Trim makes a value of only spaces count as blank. Each failing
								' check shows its own warning and returns before the busy state
								' starts, so nothing needs cleanup.
								If .FileName_Beringungen.Trim = "" Then
									MessageBox.Show("Es wurde keine Exportdatei für die Beringungsdaten festgelegt.",
													_App.Version.AppTitle,
													MessageBoxButtons.OK,
													MessageBoxIcon.Exclamation)
									Return False
								End If
								If .FileName_Wiederfunde.Trim = "" Then
									MessageBox.Show("Es wurde keine Exportdatei für die Wiederfunddaten festgelegt.",
													_App.Version.AppTitle,
													MessageBoxButtons.OK,
													MessageBoxIcon.Exclamation)
									Return False
								End If
							' Covers every BirdBase subtype except the two SDF ones. For example,
							' Arten_DBF or the Excel subtypes need a non-blank _FileName.
							Case Else
								If _FileName.Trim = "" Then
									MessageBox.Show("Es wurde keine Exportdatei festgelegt.",
													_App.Version.AppTitle,
													MessageBoxButtons.OK,
													MessageBoxIcon.Exclamation)
									Return False
								End If
						End Select
					End With
				Case BaseClasses.clsEnums.eExportTypes.MBCS_Cloud
					' Cloud upload needs both a user name and a password. The user name is checked
					' first, so only one warning appears even when both are blank.
					With Properties_Export_Cloud
						If .Username.Trim = "" Then
							MessageBox.Show("Es wurde kein Benutzername festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If

						If .Password.Trim = "" Then
							MessageBox.Show("Es wurde kein Kennwort festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Naturgucker
					With Properties_Export_REST_Naturgucker
						' For this REST type the password check reads PasswordMD5, the stored hash
						' string, rather than a plain password field.
						If .EMailAdresse.Trim = "" Then
							MessageBox.Show("Es wurde keine E-Mail-Adresse festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If

						If .PasswordMD5.Trim = "" Then
							MessageBox.Show("Es wurde kein Kennwort festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If
					End With
				' Same two checks in the same order: e-mail address first, then password. Only the
				' first blank value produces a message.
				Case BaseClasses.clsEnums.eExportTypes.REST_InSax
					With Properties_Export_REST_InSax
						If .EMailAdresse.Trim = "" Then
							MessageBox.Show("Es wurde keine E-Mail-Adresse festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If

						If .Password.Trim = "" Then
							MessageBox.Show("Es wurde kein Kennwort festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If
					End With
				' Same pair of e-mail and password checks as the preceding REST types.
				Case BaseClasses.clsEnums.eExportTypes.REST_Werbeo
					With Properties_Export_REST_Werbeo
						If .EMailAdresse.Trim = "" Then
							MessageBox.Show("Es wurde keine E-Mail-Adresse festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If

						If .Password.Trim = "" Then
							MessageBox.Show("Es wurde kein Kennwort festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If
					End With
				' This REST type is checked by Username rather than by an e-mail address.
				Case BaseClasses.clsEnums.eExportTypes.REST_Batlas
					With Properties_Export_REST_Batlas
						If .Username.Trim = "" Then
							MessageBox.Show("Es wurde kein Benutzername festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If

						If .Password.Trim = "" Then
							MessageBox.Show("Es wurde kein Kennwort festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Coleoweb
					With Properties_Export_REST_Coleoweb
						' Like the earlier hashed case, this type checks Benutzername and
						' PasswordMD5.
						If .Benutzername.Trim = "" Then
							MessageBox.Show("Es wurde kein Benutzername festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If

						If .PasswordMD5.Trim = "" Then
							MessageBox.Show("Es wurde kein Kennwort festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Ornitho
					With Properties_Export_REST_Ornitho
						' The e-mail and password checks match the other REST types that use an
						' e-mail login.
						If .EMailAdresse.Trim = "" Then
							MessageBox.Show("Es wurde keine E-Mail-Adresse festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If

						If .Password.Trim = "" Then
							MessageBox.Show("Es wurde kein Kennwort festgelegt.",
											_App.Version.AppTitle,
											MessageBoxButtons.OK,
											MessageBoxIcon.Exclamation)
							Return False
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.CSV_Wolf
					' CSV_Wolf checks only that ExportFolder is non-blank. It does not test
					' whether the folder exists, unlike the bulk XML and PDF types below.
					If Properties_Export_CSV_Wolf.ExportFolder.Trim = "" Then
						MessageBox.Show("Es wurde kein Exportverzeichnis für die CSV-Dateien festgelegt.",
										_App.Version.AppTitle,
										MessageBoxButtons.OK,
										MessageBoxIcon.Exclamation)
						Return False
					End If
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk
					' Directory.Exists returns False for a blank, Nothing or nonexistent path. So
					' the "no directory set" message also appears for a folder that is typed in
					' but does not exist.
					If Not IO.Directory.Exists(Properties_Export_XML_Monitoring_Art_Bulk.FolderPath) Then
						MessageBox.Show("Es wurde kein Exportverzeichnis für die XML-Dateien festgelegt.",
										_App.Version.AppTitle,
										MessageBoxButtons.OK,
										MessageBoxIcon.Exclamation)
						Return False
					End If
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk
					If Not IO.Directory.Exists(Properties_Export_XML_Monitoring_LRT_Bulk.FolderPath) Then
						MessageBox.Show("Es wurde kein Exportverzeichnis für die XML-Dateien festgelegt.",
										_App.Version.AppTitle,
										MessageBoxButtons.OK,
										MessageBoxIcon.Exclamation)
						Return False
					End If
				' Both PDF types read the same FolderPath from Properties_Export_FFH_PDF, so one
				' existence check covers both.
				Case BaseClasses.clsEnums.eExportTypes.PDF_FFH_Arten,
					 BaseClasses.clsEnums.eExportTypes.PDF_FFH_LRT
					If Not IO.Directory.Exists(Properties_Export_FFH_PDF.FolderPath) Then
						MessageBox.Show("Es wurde kein Exportverzeichnis für die PDF-Dateien festgelegt.",
										_App.Version.AppTitle,
										MessageBoxButtons.OK,
										MessageBoxIcon.Exclamation)
						Return False
					End If
				' Every type not named above, for example DarwinCore, Excel_Beobachtungen or the
				' Shape types, must have a non-blank _FileName.
				Case Else
					'------------------------------------------------------------------------------------
					If _FileName.Trim = "" Then
						MessageBox.Show("Es wurde keine Exportdatei festgelegt.",
										_App.Version.AppTitle,
										MessageBoxButtons.OK,
										MessageBoxIcon.Exclamation)
						Return False
					End If
			End Select
			'------------------------------------------------------------------------------------
			If Not WorkState = clsEnums.eExportState.NoWork Then Return False

			' This line is reached only when WorkState is NoWork. A second call while an export is
			' running therefore returns False before the start time or the busy state is touched.
			' The end time is cleared so that it stays unset until the run finishes.
			_Time_Start = Now
			_Time_Ende = Nothing

			' From this point on, each early return calls BusyEnd. Finally also calls it, so the
			' indicator is closed on every path out.
			_App.BusyStart("Export")
			'------------------------------------------------------------------------------------
			Select Case _Type
				' These types write to a folder or to online storage and never to _FileName, so no
				' existing file is removed for them.
				Case BaseClasses.clsEnums.eExportTypes.MBCS_Online, BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk, BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk, BaseClasses.clsEnums.eExportTypes.PDF_FFH_Arten, BaseClasses.clsEnums.eExportTypes.PDF_FFH_LRT
					'Hier wird normalerweise noch nichts gelöscht ...
				Case Else
					' The steps below apply only when a file already exists at _FileName. If no
					' file is there, nothing is deleted.
					If IO.File.Exists(_FileName) Then
						Select Case _Type
							' For Shape_Orte an existing file at _FileName is left in place.
							Case BaseClasses.clsEnums.eExportTypes.Shape_Orte
								'Hier wird normalerweise nichts gelöscht ...
							Case BaseClasses.clsEnums.eExportTypes.REST_Naturgucker, BaseClasses.clsEnums.eExportTypes.REST_Coleoweb, BaseClasses.clsEnums.eExportTypes.REST_Ornitho, BaseClasses.clsEnums.eExportTypes.Table, BaseClasses.clsEnums.eExportTypes.REST_InSax, BaseClasses.clsEnums.eExportTypes.MBCS_Cloud, BaseClasses.clsEnums.eExportTypes.REST_Werbeo, BaseClasses.clsEnums.eExportTypes.REST_Batlas
							' The preceding case has no body, so the web service, cloud and Table
							' types keep any file at _FileName. For the two monitoring shape
							' types, the file is deleted only when LayerName is blank. With a
							' layer name, the existing file stays.
							Case BaseClasses.clsEnums.eExportTypes.Shape_BFN_Monitoring_Arten,
								 BaseClasses.clsEnums.eExportTypes.Shape_BFN_Monitoring_LRT
								With Properties_Export_Shape_Monitoring
									If .LayerName.Trim = "" Then
										' DeleteShapeFile returning False is reported to the user.
										' The File.Exists check after it catches a file that is
										' still present even though the call reported success, and
										' returns False without a message.
										If Not NORNERIO.Standard.GIS.clsFunctions.DeleteShapeFile(_FileName) Then
											MessageBox.Show("Die Exportdatei ist bereits vorhanden, konnte jedoch nicht gelöscht werden.",
															_App.Version.AppTitle,
															MessageBoxButtons.OK,
															MessageBoxIcon.Exclamation)

											_App.BusyEnd("Export")
											Return False
										End If

										If IO.File.Exists(_FileName) Then
											_App.BusyEnd("Export")
											Return False
										End If
									End If
								End With
							' These four shape types always replace an existing file. Removal goes
							' through the shape helper and not through IO.File.Delete.
							Case BaseClasses.clsEnums.eExportTypes.Shape_Raster,
								 BaseClasses.clsEnums.eExportTypes.Shape_Orte_Transponiert,
								 BaseClasses.clsEnums.eExportTypes.Shape_BatBase,
								 BaseClasses.clsEnums.eExportTypes.Shape_Verbreitungsgebiet
								If Not NORNERIO.Standard.GIS.clsFunctions.DeleteShapeFile(_FileName) Then
									MessageBox.Show("Die Exportdatei ist bereits vorhanden, konnte jedoch nicht gelöscht werden.",
													_App.Version.AppTitle,
													MessageBoxButtons.OK,
													MessageBoxIcon.Exclamation)

									_App.BusyEnd("Export")
									Return False
								End If

								If IO.File.Exists(_FileName) Then
									_App.BusyEnd("Export")
									Return False
								End If
							Case BaseClasses.clsEnums.eExportTypes.MDB_Beobachtungen
								' When IsAppendDatabase is True the existing database file is
								' kept. Only a fresh export removes it first.
								If Not Properties_Export_MDB_Beobachtungen.IsAppendDatabase Then
									' IO.File.Delete throws when the file is locked or access is
									' denied. The Catch turns that into a user message and a False
									' return.
									Try
										IO.File.Delete(_FileName)
									Catch ex As Exception
										MessageBox.Show("Die Exportdatei ist bereits vorhanden, konnte jedoch nicht gelöscht werden.",
														_App.Version.AppTitle,
														MessageBoxButtons.OK,
														MessageBoxIcon.Exclamation)

										_App.BusyEnd("Export")
										Return False
									End Try

									If IO.File.Exists(_FileName) Then
										_App.BusyEnd("Export")
										Return False
									End If
								End If
							' Every other file-based type removes the old file with
							' IO.File.Delete. The same recheck follows for a file that still
							' exists.
							Case Else
								Try
									IO.File.Delete(_FileName)
								Catch ex As Exception
									MessageBox.Show("Die Exportdatei ist bereits vorhanden, konnte jedoch nicht gelöscht werden.",
													_App.Version.AppTitle,
													MessageBoxButtons.OK,
													MessageBoxIcon.Exclamation)

									_App.BusyEnd("Export")
									Return False
								End Try

								If IO.File.Exists(_FileName) Then
									_App.BusyEnd("Export")
									Return False
								End If
						End Select
					End If
			End Select
			'------------------------------------------------------------------------------------
			Select Case _Type
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.DarwinCore
					' Each start log entry passes LogAction, a title and a detail text, and -1 for
					' the last two arguments. Types not listed in this select write no start
					' entry.
					_App.AddLog(LogAction, "Export gestartet: Darwin Core-Archiv", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Excel_FFH_Bewertungen_Arten
					_App.AddLog(LogAction, "Export gestartet: FFH-Bewertungen (Arten)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Excel_FFH_Bewertungen_LRT
					_App.AddLog(LogAction, "Export gestartet: FFH-Bewertungen (LRT)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.CSV_Wolf
					' Counts such as _Observations.Count are read when the log is written, so the
					' log shows how many records were handed in, not how many were written.
					_App.AddLog(LogAction, "Export gestartet: DDBW-CSV-Datei (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Excel_Beobachtungen
					_App.AddLog(LogAction, "Export gestartet: Excel-Datei (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.MDB_Beobachtungen
					_App.AddLog(LogAction, "Export gestartet: Access-Datenbank (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Mark_BatBase
					_App.AddLog(LogAction, "Export gestartet: BatBase-Mark-Datei (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.CSV_BatBase
					_App.AddLog(LogAction, "Export gestartet: BatBase-CSV-Datei (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.MBCS_MultiBaseCS
					_App.AddLog(LogAction, "Export gestartet: MultiBaseCS-Datei", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.MBCS_Online
					_App.AddLog(LogAction, "Export gestartet: MultiBaseCS-Online-Speicher", "", -1, -1)
				'------------------------------------------------------------------------
				' set aside: eExportTypes declares no klsMBCS_MultiBaseCS_Online_ET (format of another version): Case BaseClasses.clsEnums.eExportTypes.klsMBCS_MultiBaseCS_Online_ET
					' _App.AddLog(LogAction, "Export gestartet: MultiBaseCS-Datei", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				' set aside: eExportTypes declares no klsMBCS_MultiBaseCS_Online_ET_Auto (format of another version): Case BaseClasses.clsEnums.eExportTypes.klsMBCS_MultiBaseCS_Online_ET_Auto
					' _App.AddLog(LogAction, "Export gestartet: MultiBaseCS-Online-Speicher", "", -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.MBFiles
					_App.AddLog(LogAction, "Export gestartet: Bilder und Dokumente", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.MDB_BatBase
					_App.AddLog(LogAction, "Export gestartet: BatBase-Auswertungsdatenbank (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.MDB_Insectis
					' Only the Insectis and Mykis export types produce a log line. Any other
					' ExportType value writes nothing.
					Select Case _Properties_Export_Insectis.ExportType
						Case clsEnums.eTypeInsectis.Insectis
							_App.AddLog(LogAction, "Export gestartet: Insectis-Austauschformat (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
						Case clsEnums.eTypeInsectis.Mykis
							_App.AddLog(LogAction, "Export gestartet: Mykis-Austauschformat (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
					End Select
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Shape_BatBase
					_App.AddLog(LogAction, "Export gestartet: Shape-Datei (BatBase, " & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Shape_Beobachtungen
					_App.AddLog(LogAction, "Export gestartet: Shape-Datei (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.GeoPackage_Beobachtungen
					' The GeoPackage entry adds the layer name from the Shape_Beobachtungen
					' properties to the file name.
					_App.AddLog(LogAction, "Export gestartet: Geopackage (" & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName & ", Layername: " & _Properties_Export_Shape_Beobachtungen.Geopackage_LayerName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Shape_Orte
					' Shape_Orte counts _Places rather than _Observations, and its detail text
					' includes the GeoPackage layer name from the Orte properties.
					_App.AddLog(LogAction, "Export gestartet: Geopackage (Orte und Gebiete, " & _Places.Count & " Orte)", "Exportdatei: " & _FileName & ", Layername: " & _Properties_Export_Shape_Orte.Geopackage_LayerName, -1, -1)
				'------------------------------------------------------------------------
				' set aside: eExportTypes declares no klsSHP_Orte_und_Gebiete_alt (format of another version): Case BaseClasses.clsEnums.eExportTypes.klsSHP_Orte_und_Gebiete_alt
					' _App.AddLog(LogAction, "Export gestartet: Shape-Datei (Orte und Gebiete, " & _Places.Count & " Orte)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Shape_Orte_Transponiert
					_App.AddLog(LogAction, "Export gestartet: Shape-Datei (Orte und Gebiete, Transponiert, " & _Places.Count & " Orte)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Shape_Raster
					_App.AddLog(LogAction, "Export gestartet: Shape-Datei (Raster, " & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Shape_Verbreitungsgebiet
					_App.AddLog(LogAction, "Export gestartet: Shape-Datei (Verbreitungsgebiet, " & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_Beobachtungen
					' Maps the XML subtype to a short label. For example, GPX gives the title
					' "XML-Datei (GPX, n Beobachtungen)", and any unmapped subtype is shown as
					' "unbekannt".
					Select Case _Properties_Export_XML_Beobachtungen.Export_Type
						Case BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type.GML
							sXMLType = "GML"
						Case BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type.GPX
							sXMLType = "GPX"
						Case BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type.KML
							sXMLType = "KML"
						Case BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type.XML
							sXMLType = "XML"
						Case Else
							sXMLType = "unbekannt"
					End Select

					_App.AddLog(LogAction, "Export gestartet: XML-Datei (" & sXMLType & ", " & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung
					_App.AddLog(LogAction, "Export gestartet: Excel-Datei (BFN, Verbreitungsdaten)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten
					' The detail for single monitoring exports names the species or habitat ID
					' taken from the properties object, not an observation count.
					_App.AddLog(LogAction, "Export gestartet: XML-Datei (BFN, ID_Art: " & _Properties_Export_XML_Monitoring_Art.ID_Art & ")", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT
					_App.AddLog(LogAction, "Export gestartet: XML-Datei (BFN, ID_LRT: " & _Properties_Export_XML_Monitoring_LRT.ID_LRT & ")", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk
					' Bulk exports log the output folder instead of a file name, since they write
					' into a directory.
					_App.AddLog(LogAction, "Export gestartet: XML-Datei (BFN, Arten, Bulk)", "Ausgabepfad: " & _Properties_Export_XML_Monitoring_Art_Bulk.FolderPath, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk
					_App.AddLog(LogAction, "Export gestartet: XML-Datei (BFN, LRT, Bulk)", "Ausgabepfad: " & _Properties_Export_XML_Monitoring_LRT_Bulk.FolderPath, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.PDF_FFH_Arten
					_App.AddLog(LogAction, "Export gestartet: FFH-PDF-Dateien (Arten)", "Ausgabepfad: " & _Properties_Export_FFH_PDF.FolderPath, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.PDF_FFH_LRT
					_App.AddLog(LogAction, "Export gestartet: FFH-PDF-Dateien (LRT)", "Ausgabepfad: " & _Properties_Export_FFH_PDF.FolderPath, -1, -1)
				'------------------------------------------------------------------------
				' set aside: eExportTypes declares no klsSHP_Permanent_BB_TSN (format of another version): Case BaseClasses.clsEnums.eExportTypes.klsSHP_Permanent_BB_TSN
					' _App.AddLog(LogAction, "Export gestartet: Shape-Datei (BFN, Arten)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				' set aside: eExportTypes declares no klsSHP_Permanent_BB_TLN (format of another version): Case BaseClasses.clsEnums.eExportTypes.klsSHP_Permanent_BB_TLN
					' _App.AddLog(LogAction, "Export gestartet: Shape-Datei (BFN, LRT)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_FloraMV
					_App.AddLog(LogAction, "Export gestartet: XML-Datei (FloraMV, " & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_FlorWin
					_App.AddLog(LogAction, "Export gestartet: XML-Datei (FlorWIN, " & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.XML_Habides_Plus
					_App.AddLog(LogAction, "Export gestartet: XML-Datei (Habides-Plus, " & _Observations.Count & " Beobachtungen)", "Exportdatei: " & _FileName, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.BirdBase
					' The SDF and SD4 subtypes log two entries, one for each of their two files.
					' Every other subtype logs one entry for _FileName with a label from the inner
					' select.
					Select Case _Properties_Export_BirdBase.Export_Type
						Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF
							_App.AddLog(LogAction, "Export gestartet: BirdBase (Bewegungsdaten, Beringungen, SDF-Datei)", "Exportdatei: " & Properties_Export_BirdBase.FileName_Beringungen, -1, -1)
							_App.AddLog(LogAction, "Export gestartet: BirdBase (Bewegungsdaten, Wiederfunde, SDF-Datei)", "Exportdatei: " & Properties_Export_BirdBase.FileName_Wiederfunde, -1, -1)
						Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF_4
							_App.AddLog(LogAction, "Export gestartet: BirdBase (Bewegungsdaten, Beringungen, SD4-Datei)", "Exportdatei: " & Properties_Export_BirdBase.FileName_Beringungen, -1, -1)
							_App.AddLog(LogAction, "Export gestartet: BirdBase (Bewegungsdaten, Wiederfunde, SD4-Datei)", "Exportdatei: " & Properties_Export_BirdBase.FileName_Wiederfunde, -1, -1)
						Case Else
							' sXMLType is still empty here, so a subtype missing from this list
							' logs the title "Export gestartet: BirdBase ()".
							Select Case _Properties_Export_BirdBase.Export_Type
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_DBF
									sXMLType = "Arten, DBF-Datei"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_SDF
									sXMLType = "Arten, SDF-Datei"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_DBF
									sXMLType = "Kreise, DBF-Datei"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_SDF
									sXMLType = "Kreise, SDF-Datei"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF
									sXMLType = "Referenzorte, DBF-Datei"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF
									sXMLType = "Referenzorte, SDF-Datei"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
									sXMLType = "Bewegungsdaten, Euring 2000+-Datei"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_Wiederfunde_mit_Beringungsdaten
									sXMLType = "Bewegungsdaten, Excel-Datei (Wiederfunde mit Beringungsdaten)"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_mit_Bundesland
									sXMLType = "Referenzorte, Excel-Datei (Beobachtungen mit Bundesland)"
								Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_mit_Familienangaben
									sXMLType = "Referenzorte, Excel-Datei (Beobachtungen mit Familienangaben)"
							End Select

							_App.AddLog(LogAction, "Export gestartet: BirdBase (" & sXMLType & ")", "Exportdatei: " & _FileName, -1, -1)
					End Select
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.REST_Naturgucker
					' Web service entries log the login identity in place of a file name.
					' Naturgucker and Ornitho record the e-mail address.
					_App.AddLog(LogAction, "Export gestartet: Webservice, Naturgucker (" & _Observations.Count & " Beobachtungen)", "E-Mail-Adresse: " & Properties_Export_REST_Naturgucker.EMailAdresse, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.REST_Ornitho
					_App.AddLog(LogAction, "Export gestartet: Webservice, Ornitho.de (" & _Observations.Count & " Beobachtungen)", "E-Mail-Adresse: " & Properties_Export_REST_Ornitho.EMailAdresse, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.REST_Coleoweb
					_App.AddLog(LogAction, "Export gestartet: Webservice, Coleoweb (" & _Observations.Count & " Beobachtungen)", "Benutzername: " & Properties_Export_REST_Coleoweb.Benutzername, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.REST_InSax
					' The portal name from the properties is part of the title, so the log shows
					' which portal the data went to.
					_App.AddLog(LogAction, "Export gestartet: Webservice, Insekten-Portale (Portal: " & Properties_Export_REST_InSax.PortalName & ", " & _Observations.Count & " Beobachtungen)", "Benutzername: " & Properties_Export_REST_InSax.EMailAdresse, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.REST_Werbeo
					_App.AddLog(LogAction, "Export gestartet: Webservice, WerBeo (" & _Observations.Count & " Beobachtungen)", "Benutzername: " & Properties_Export_REST_Werbeo.EMailAdresse, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.REST_Batlas
					_App.AddLog(LogAction, "Export gestartet: Webservice, Batlas (" & _Observations.Count & " Beobachtungen)", "Benutzername: " & Properties_Export_REST_Batlas.Username, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.MBCS_Cloud
					_App.AddLog(LogAction, "Export gestartet: Webservice, MultiBaseCS-Cloud (" & _Observations.Count & " Beobachtungen)", "Benutzername: " & Properties_Export_Cloud.Username, -1, -1)
				'------------------------------------------------------------------------
				Case BaseClasses.clsEnums.eExportTypes.Table
					' Only the KorrekturElemente table type writes a log entry. Other table types
					' run without one.
					Select Case _Properties_Export_Table.Table_Type
						'------------------------------------------------------------------------
						Case BaseClasses.clsEnums.eInterfaceTableType.KorrekturElemente
							_App.AddLog(LogAction, "Export gestartet: Korrekturliste", "Beschreibung: " & Properties_Export_Table.Storage_Description, -1, -1)
							'------------------------------------------------------------------------
					End Select
			End Select

			'15.10.2011: für einige Exporte gibt's keine interne Ausgabe! die müssen
			'            dann manuell gespeichert werden (Lageninformationen!)
			Select Case _Type
				' For these types blnStart becomes False, so no clsExport record is stored and
				' _Export is Nothing during dispatch.
				Case BaseClasses.clsEnums.eExportTypes.MBFiles, BaseClasses.clsEnums.eExportTypes.Shape_Raster, BaseClasses.clsEnums.eExportTypes.Shape_Orte, BaseClasses.clsEnums.eExportTypes.Shape_Orte_Transponiert, BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten, BaseClasses.clsEnums.eExportTypes.Shape_BatBase, BaseClasses.clsEnums.eExportTypes.Mark_BatBase, BaseClasses.clsEnums.eExportTypes.Shape_Verbreitungsgebiet, BaseClasses.clsEnums.eExportTypes.MDB_BatBase, BaseClasses.clsEnums.eExportTypes.MDB_Insectis, BaseClasses.clsEnums.eExportTypes.XML_Habides_Plus, BaseClasses.clsEnums.eExportTypes.MDB_Bundeslandvorkommen, BaseClasses.clsEnums.eExportTypes.Table, BaseClasses.clsEnums.eExportTypes.CSV_BatBase, BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT, BaseClasses.clsEnums.eExportTypes.CSV_Wolf, BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk, BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk, BaseClasses.clsEnums.eExportTypes.Excel_FFH_Bewertungen_Arten, BaseClasses.clsEnums.eExportTypes.Excel_FFH_Bewertungen_LRT, BaseClasses.clsEnums.eExportTypes.PDF_FFH_Arten, BaseClasses.clsEnums.eExportTypes.PDF_FFH_LRT
					blnStart = False
				' BirdBase subtypes outside the enum range below keep blnStart True and get an
				' export record.
				Case BaseClasses.clsEnums.eExportTypes.BirdBase
					Select Case _Properties_Export_BirdBase.Export_Type
						' This range test depends on the numeric order of
						' eExport_BirdBase_Type. Every member whose value lies between
						' Arten_SDF to Kreise_DBF skips the export
						' record. Reordering the enum, or inserting members into it, changes
						' which BirdBase subtypes are recorded.
						Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_SDF To BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_DBF
							blnStart = False
					End Select
			End Select
			'-----------------------------------------------------------------------------------------
			If blnStart Then
				' A new record is created, marked with Flag_Commit False, and stored before the
				' exporter runs. Several branches below read _Export.GUID_Export from this object
				' to tie the exported data to the record.
				_Export = New BaseClasses.clsExport(_App)

				With _Export
					.ID_Exporttyp = _Type
					.Bemerkung = ""
					.DateExport = Now
					.GUID_User = _App.User.GUID_User
					.Empfaenger = ""
					.Flag_Commit = False
				End With

				' MBCS_Online writes no local file, so the record's FileName is left unset for it.
				Select Case _Type
					Case BaseClasses.clsEnums.eExportTypes.MBCS_Online
					Case Else
						_Export.FileName = _FileName
				End Select

				_Export.Store()
			Else
				' Clearing _Export stops a record from an earlier call on this instance from being
				' linked to this run. The BirdBase branch checks for this Nothing.
				_Export = Nothing
			End If
			'-----------------------------------------------------------------------------------------
			If _App.Database.OLEDBConnection IsNot Nothing Then
				If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then
					_App.Database.OLEDBConnection.Open()
				End If
			End If
			'-----------------------------------------------------------------------------------------
			Select Case _Type
				' The file export and online storage share one exporter class. Online sets
				' ExportType to ONLINE, uses an empty FileName and sets ExportReferences to False
				' on the assigned properties. Both pass the observation GUIDs together with their
				' IDs.
				Case BaseClasses.clsEnums.eExportTypes.MBCS_MultiBaseCS, BaseClasses.clsEnums.eExportTypes.MBCS_Online
					_Export_MBCS_MultiBaseCS = New clsExport_MBCS_MultiBaseCS(_App)

					With _Export_MBCS_MultiBaseCS
						.GUIDs_Daten = _Observations
						.IDs_Daten = _Observations_IDs
						.Properties = _Properties_Export_MBCS_MultiBaseCS
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress

						Select Case _Type
							Case BaseClasses.clsEnums.eExportTypes.MBCS_MultiBaseCS
								.FileName = _FileName
							Case BaseClasses.clsEnums.eExportTypes.MBCS_Online
								.FileName = ""
								.ExportType = clsExport_MBCS_MultiBaseCS.eExportType.ONLINE
								.Properties.ExportReferences = False
						End Select

						' This pattern repeats in every branch. A failed StartExport ends the busy
						' state and returns False, and a successful one returns DoExport's result.
						' Finally runs after either return.
						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							'MBCS-Multi-Datei erzeugen ...
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.DarwinCore
					' DarwinCore gets the observations, its properties, the output file and the
					' record GUID before StartExport runs.
					_Export_DarwinCore = New clsExport_DarwinCore(_App)

					With _Export_DarwinCore
						.Observations = _Observations
						.Properties = _Properties_Export_DarwinCore
						.ShowProgress = _ShowProgress

						.FileName = _FileName
						.GUID_Export = _Export.GUID_Export

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.Table
					' The Table exporter is configured from its properties and the progress flag
					' alone. It gets no file name or observations from this class.
					_Export_Table = New clsExport_Table(_App)

					With _Export_Table
						.Properties = _Properties_Export_Table
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.Excel_FFH_Bewertungen_Arten
					_Export_FFH_Excel = New clsExport_FFH_Excel(_App)

					' IsExportArten is set on the shared properties object before it is assigned.
					' It is the only setting that tells the species run from the habitat-type run
					' in the next branch.
					_Properties_Export_FFH_Excel.IsExportArten = True

					With _Export_FFH_Excel
						.FileName = _FileName
						.Properties = _Properties_Export_FFH_Excel

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.Excel_FFH_Bewertungen_LRT
					_Export_FFH_Excel = New clsExport_FFH_Excel(_App)

					' Same exporter as the species branch, with IsExportArten set to False.
					_Properties_Export_FFH_Excel.IsExportArten = False

					With _Export_FFH_Excel
						.FileName = _FileName
						.Properties = _Properties_Export_FFH_Excel

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.PDF_FFH_Arten
					' The two PDF branches configure the exporter identically. The exporter
					' receives only Properties_Export_FFH_PDF.
					_Export_FFH_PDF = New clsExport_FFH_PDF(_App)

					With _Export_FFH_PDF
						.Properties = _Properties_Export_FFH_PDF

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.PDF_FFH_LRT
					_Export_FFH_PDF = New clsExport_FFH_PDF(_App)

					With _Export_FFH_PDF
						.Properties = _Properties_Export_FFH_PDF

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.CSV_Wolf
					' CSV_Wolf receives no FileName, since its output folder was checked in
					' Properties_Export_CSV_Wolf.ExportFolder.
					_Export_CSV_Wolf = New clsExport_CSV_Wolf(_App)
					With _Export_CSV_Wolf
						.Observations = _Observations
						.Properties = _Properties_Export_CSV_Wolf
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport

						End If
					End With
				' Both KBS types use one exporter class, and only IsExportArten tells the two
				' runs apart.
				' set aside: eExportTypes declares no klsCSV_KBS (format of another version): Case BaseClasses.clsEnums.eExportTypes.klsCSV_KBS
					' _Export_CSV_KBS = New clsExport_CSV_KBS(_App)
					' With _Export_CSV_KBS
						' .FileName = _FileName
						' .IsExportArten = True
						' .ShowProgress = _ShowProgress
						' If Not .StartExport Then
							' _App.BusyEnd("Export")
							' Return False
						' Else
							' Return .DoExport
						' End If
					' End With
				' set aside: eExportTypes declares no klsCSV_KBS_FND (format of another version): Case BaseClasses.clsEnums.eExportTypes.klsCSV_KBS_FND
					' _Export_CSV_KBS = New clsExport_CSV_KBS(_App)
					' With _Export_CSV_KBS
						' .FileName = _FileName
						' .IsExportArten = False
						' .ShowProgress = _ShowProgress
						' If Not .StartExport Then
							' _App.BusyEnd("Export")
							' Return False
						' Else
							' Return .DoExport
						' End If
					' End With
				Case BaseClasses.clsEnums.eExportTypes.XML_Beobachtungen
					' The XML subtype checked for the log travels inside the properties object.
					' EPSG sets the coordinate reference system handed to the writer.
					_Export_XML_Beobachtungen = New clsExport_XML_Beobachtungen(_App)
					With _Export_XML_Beobachtungen
						.FileName = _FileName
						.Properties = _Properties_Export_XML_Beobachtungen
						.Observations = _Observations
						.EPSG = _EPSG
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.XML_Habides_Plus
					' Unlike the other branches, this one keeps an existing Habides exporter
					' instance and builds a new one only when the field is Nothing. Repeat calls
					' therefore reuse the same object.
					If _Export_XML_Habides_Plus Is Nothing Then
						_Export_XML_Habides_Plus = New clsExport_XML_Habides_Plus(_App)
					End If

					With _Export_XML_Habides_Plus
						.FileName = _FileName
						.Properties = _Properties_Export_XML_Habides_Plus

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.XML_FlorWin
					' Setup is like the XML_Beobachtungen branch, with observations, file, EPSG,
					' record GUID and progress flag, but with FlorWin properties.
					_Export_FlorWin = New clsExport_FlorWin(_App)
					With _Export_FlorWin
						.Observations = _Observations
						.FileName = _FileName
						.EPSG = _EPSG
						.GUID_Export = _Export.GUID_Export
						.Properties = _Properties_Export_XML_FlorWin
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten
					' Single monitoring exports work on _Places instead of observations. DoExport
					' is called with True for them.
					_Export_BFN_Monitoring_Arten = New clsExport_BFN_Monitoring_Arten(_App)
					With _Export_BFN_Monitoring_Arten
						.FileName = _FileName
						.Places = _Places
						.Properties = _Properties_Export_XML_Monitoring_Art

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport(True)
						End If

					End With
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT
					' The habitat-type version mirrors the species branch, with its own exporter
					' class and properties, and also calls DoExport(True).
					_Export_BFN_Monitoring_LRT = New clsExport_BFN_Monitoring_LRT(_App)
					With _Export_BFN_Monitoring_LRT
						.FileName = _FileName
						.Places = _Places
						.Properties = _Properties_Export_XML_Monitoring_LRT

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport(True)
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk
					' Bulk exporters get no file name. The target folder comes from the
					' properties, whose existence was checked before the busy state started.
					_Export_BFN_Monitoring_Arten_Bulk = New clsExport_BFN_Monitoring_Arten_Bulk(_App)
					With _Export_BFN_Monitoring_Arten_Bulk
						.Properties = _Properties_Export_XML_Monitoring_Art_Bulk

						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk
					_Export_BFN_Monitoring_LRT_Bulk = New clsExport_BFN_Monitoring_LRT_Bulk(_App)
					With _Export_BFN_Monitoring_LRT_Bulk
						.Properties = _Properties_Export_XML_Monitoring_LRT_Bulk

						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.Shape_BFN_Monitoring_Arten
					' Both monitoring shape types use the same exporter class and the same
					' Properties_Export_Shape_Monitoring. The setup is identical to the LRT branch
					' below.
					_Export_BFN_Monitoring_Shape = New clsExport_BFN_Monitoring_Shape(_App)
					With _Export_BFN_Monitoring_Shape
						.FileName = _FileName
						.Properties = _Properties_Export_Shape_Monitoring
						.EPSG = _EPSG

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If

					End With
				Case BaseClasses.clsEnums.eExportTypes.Shape_BFN_Monitoring_LRT
					_Export_BFN_Monitoring_Shape = New clsExport_BFN_Monitoring_Shape(_App)
					With _Export_BFN_Monitoring_Shape
						.FileName = _FileName
						.Properties = _Properties_Export_Shape_Monitoring
						.EPSG = _EPSG

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung
					' The distribution workbook takes its observations and file name directly. It
					' gets neither an EPSG nor a record GUID.
					_Export_BFN_Monitoring_Arten_Verbreitung = New clsExport_BFN_Monitoring_Arten_Verbreitung(_App)
					With _Export_BFN_Monitoring_Arten_Verbreitung
						.Properties = _Properties_Export_Excel_BFN_Monitoring_Art_Verbreitung
						.FileName = _FileName
						.Observations = _Observations

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If

					End With
				Case BaseClasses.clsEnums.eExportTypes.XML_FloraMV
					' FloraMV gets observations, file name, record GUID and progress flag, but no
					' properties object.
					_Export_FloraMV = New clsExport_FloraMV(_App)
					With _Export_FloraMV
						.Observations = _Observations
						.FileName = _FileName
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.BirdBase
					' Observations, file name, properties and progress flag are always passed.
					' GUID_Export is set separately below because _Export may be Nothing for some
					' subtypes.
					_Export_BirdBase = New clsExport_BirdBase(_App)
					With _Export_BirdBase
						.FileName = _FileName
						.Properties = _Properties_Export_BirdBase
						.ShowProgress = _ShowProgress
						.Observations = _Observations

						' For subtypes from Arten_SDF to Kreise_DBF no record was stored and
						' _Export is Nothing. Reading GUID_Export without this check would throw.
						If _Export IsNot Nothing Then
							.GUID_Export = _Export.GUID_Export
						End If

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.MBFiles
					' MBFiles exports files attached to the parent GUIDs in _GUID_Parents, not
					' observation data.
					_Export_MBFiles = New clsExport_MBFiles(_App)
					With _Export_MBFiles
						.GUID_Parents = _GUID_Parents
						.FileName = _FileName
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_MBFiles

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If

					End With

				Case BaseClasses.clsEnums.eExportTypes.Excel_Beobachtungen
					_Export_Excel_Beobachtungen = New clsExport_Excel_Beobachtungen(_App)
					With _Export_Excel_Beobachtungen
						.Observations = _Observations
						.FileName = _FileName
						.EPSG = _EPSG
						.Properties = _Properties_Export_Excel_Beobachtungen
						.ShowProgress = _ShowProgress
						.GUID_Export = _Export.GUID_Export

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							' Here DoExport receives sError, as in the Shape/GeoPackage
							' observation branch. The other exporters get no error string.
							Return .DoExport(sError)
						End If

					End With

				' set aside: clsExport_MDB_Beobachtungen not in the build: Case BaseClasses.clsEnums.eExportTypes.klsMDB_Beobachtung
					' _Export_MDB_Beobachtungen = New clsExport_MDB_Beobachtungen(_App)
					' With _Export_MDB_Beobachtungen
						' .Observations = _Observations
						' .FileName = _FileName
						' .Properties = _Properties_Export_MDB_Beobachtungen
						' .ShowProgress = _ShowProgress
						' .EPSG = _EPSG
						' .GUID_Export = _Export.GUID_Export

						' If Not .StartExport Then
							' _App.BusyEnd("Export")
							' Return False
						' Else
							' Return .DoExport
						' End If
					' End With
				Case BaseClasses.clsEnums.eExportTypes.MDB_Bundeslandvorkommen
					' This exporter is configured only with a file name, properties and the
					' progress flag.
					_Export_MDB_Bundeslandvorkommen = New clsExport_MDB_Bundeslandvorkommen(_App)
					With _Export_MDB_Bundeslandvorkommen
						.FileName = _FileName
						.Properties = _Properties_Export_MDB_Bundeslandvorkommen
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.Shape_Beobachtungen, BaseClasses.clsEnums.eExportTypes.GeoPackage_Beobachtungen
					' Shape and GeoPackage observation exports share one exporter and one
					' properties object, and DoExport gets sError.
					_Export_Shape_Beobachtungen = New clsExport_Shape_Beobachtungen(_App)
					With _Export_Shape_Beobachtungen
						.Observations = _Observations
						.FileName = _FileName
						.Properties = _Properties_Export_Shape_Beobachtungen
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress
						.GUID_Export = _Export.GUID_Export

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport(sError)
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.Shape_Orte,
					 BaseClasses.clsEnums.eExportTypes.GeoPackage_Orte
					' Shape_Orte and GeoPackage_Orte share one exporter fed with _Places and the
					' Orte properties.
					_Export_Shape_Orte = New clsExport_Shape_Orte(_App)
					With _Export_Shape_Orte
						.Places = _Places
						.FileName = _FileName
						.Properties = _Properties_Export_Shape_Orte
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.Shape_Raster
					' The raster export receives observations, file, raster properties, EPSG and
					' progress flag. No export record exists for it, so no GUID is passed.
					_Export_Shape_Raster = New clsExport_Shape_Raster(_App)
					With _Export_Shape_Raster
						.Observations = _Observations
						.FileName = _FileName
						.Properties = _Properties_Export_Shape_Raster
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.Shape_Orte_Transponiert
					' The transposed places export is fed from _Observations, even though its log
					' entry counts _Places.
					_Export_Shape_Orte_Transponiert = New clsExport_Shape_Orte_Transponiert(_App)
					With _Export_Shape_Orte_Transponiert
						.FileName = _FileName
						.Observations = _Observations
						.Properties = _Properties_Export_Shape_Orte_Transponiert
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.Shape_BatBase
					' This and the next two branches share the same setup of observations,
					' properties, file name, EPSG and progress flag, each with its own exporter
					' class.
					_Export_Shape_BatBase = New clsExport_Shape_BatBase(_App)
					With _Export_Shape_BatBase
						.Observations = _Observations
						.Properties = _Properties_Export_Shape_BatBase
						.FileName = _FileName
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.Mark_BatBase
					_Export_Mark_BatBase = New clsExport_Mark_BatBase(_App)
					With _Export_Mark_BatBase
						.Observations = _Observations
						.Properties = _Properties_Export_Mark_BatBase
						.FileName = _FileName
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.CSV_BatBase
					_Export_CSV_BatBase = New clsExport_CSV_BatBase(_App)
					With _Export_CSV_BatBase
						.Observations = _Observations
						.Properties = _Properties_Export_CSV_BatBase
						.FileName = _FileName
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With

				Case BaseClasses.clsEnums.eExportTypes.Shape_Verbreitungsgebiet
					' The distribution shape gets the same set of inputs as the raster export,
					' with its own properties.
					_Export_Shape_Verbreitungsgebiet = New clsExport_Shape_Verbreitungsgebiet(_App)
					With _Export_Shape_Verbreitungsgebiet
						.Observations = _Observations
						.FileName = _FileName
						.Properties = _Properties_Export_Shape_Verbreitungsgebiet
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.MDB_BatBase
					' This database export gets observations, file, properties, EPSG and progress
					' flag, but no record GUID, because blnStart is False for this type.
					_Export_MDB_BatBase = New clsExport_MDB_BatBase(_App)
					With _Export_MDB_BatBase
						.Observations = _Observations
						.FileName = _FileName
						.Properties = _Properties_Export_MDB_BatBase
						.EPSG = _EPSG
						.ShowProgress = _ShowProgress

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.MBCS_Cloud
					' The cloud exporter is kept in _Export_Cloud so that the Catch can call
					' StopExport on it when DoExport throws.
					_Export_Cloud = New clsExport_Cloud(_App)

					With _Export_Cloud
						.Observations = _Observations
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_Cloud

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Naturgucker
					' The REST branches that follow all pass the observations, the record GUID,
					' the progress flag and their own properties, and none of them passes a file
					' name.
					_Export_REST_Naturgucker = New clsExport_REST_Naturgucker(_App)
					With _Export_REST_Naturgucker
						.Observations = _Observations
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_REST_Naturgucker

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If

					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_InSax
					_Export_REST_InSax = New clsExport_REST_InSax(_App)
					With _Export_REST_InSax
						.Observations = _Observations
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_REST_InSax

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If

					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Werbeo
					_Export_REST_Werbeo = New clsExport_REST_Werbeo(_App)
					With _Export_REST_Werbeo
						.Observations = _Observations
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_REST_Werbeo

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If

					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Batlas
					_Export_REST_Batlas = New clsExport_REST_Batlas(_App)
					With _Export_REST_Batlas
						.Observations = _Observations
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_REST_Batlas

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If

					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Ornitho
					_Export_REST_Ornitho = New clsExport_REST_Ornitho(_App)
					With _Export_REST_Ornitho
						.Observations = _Observations
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_REST_Ornitho

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.REST_Coleoweb
					_Export_REST_Coleoweb = New clsExport_REST_Coleoweb(_App)
					With _Export_REST_Coleoweb
						.Observations = _Observations
						.GUID_Export = _Export.GUID_Export
						.ShowProgress = _ShowProgress
						.Properties = _Properties_Export_REST_Coleoweb

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				Case BaseClasses.clsEnums.eExportTypes.MDB_Insectis
					' Insectis receives a file name, observations, progress flag and properties.
					' The Insectis or Mykis choice travels inside the properties.
					_Export_Insectis = New clsExport_Insectis(_App)

					With _Export_Insectis
						.FileName = _FileName
						.Observations = _Observations
						.ShowProgress = _ShowProgress

						.Properties = _Properties_Export_Insectis

						If Not .StartExport Then
							_App.BusyEnd("Export")
							Return False
						Else
							Return .DoExport
						End If
					End With
				' Types that passed every step above but have no exporter here end the busy state
				' and return False.
				Case Else
					_App.BusyEnd("Export")
					Return False
			End Select
			'-----------------------------------------------------------------------------------------
		Catch ex As Exception
			' The null-conditional call skips StopExport when no cloud exporter was created in
			' this or an earlier call.
			_App.BusyEnd("Export")
			' The cloud exporter's DoExport ends here without closing its progress window.
			_Export_Cloud?.StopExport()
			' The caller gets the inner message in sError and a wrapping exception whose
			' InnerException is the original. Finally still runs after the Throw.
			sError = ex.Message
			Throw New Exception("Der Export von Daten war nicht erfolgreich.",
								ex)
		Finally
			' This runs after every Return inside the Try, including successful DoExport calls. By
			' then the exporter has finished, so the busy indicator ends after the work is done.
			_App.BusyEnd("Export")
		End Try
	End Function
#End Region
End Class
