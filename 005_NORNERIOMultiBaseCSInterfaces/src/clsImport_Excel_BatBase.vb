' Imports one spreadsheet sheet named BatBase into the database, turning each row into a ringing
' (Beringung) or find/reading record. StartImport checks that no import is running and that an OLE
' DB connection and transaction are open. It then loads the sheet into _Dataset, verifies the
' required columns and calls ImportData. ImportData marks the state InProgress and runs
' ImportBeobachtungen, which resolves, validates and stores the rows one by one. Lookups are
' cached in _HashTableData for the run, and row problems collect in ImportErrors and ImportStat. A
' confirmed Cancel in the progress window sets the state the row loop polls, so ImportData then
' raises WorkCanceled instead of WorkDone.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Construct with the application object, set FileName and GUID_Import, optionally turn off
''' ShowProgress, then call StartImport. This class never commits or rolls back the database
''' transaction; it only requires that one is open and passes it to every lookup.
''' </summary>
Public Class clsImport_Excel_BatBase
	Private _FileName As String
	Private _App As clsApplication
	Private _GUID_User As String = ""
	Private _GUID_Import As String = ""
	Private _Dataset As DataSet = Nothing
	Private _Properties As clsImport_Excel_BatBase_Properties = Nothing
	Private _ShowProgress As Boolean = True
	''' <summary>
	''' Declared WithEvents so that _Progress_CancelClicked receives the window's CancelClicked
	''' event. It stays Nothing when ShowProgress is False, and ImportData sets it back to Nothing
	''' when a run ends.
	''' </summary>
	Private WithEvents _Progress As frmProgress
	''' <summary>
	''' Run-wide lookup cache keyed as category, colon, cell text, e.g. "Art:12" or "Ort:Keller".
	''' Failed lookups are stored too, as 0 or "", so a repeated unknown value costs only one query.
	''' Keys are case-sensitive, so "keller" and "Keller" are resolved separately.
	''' </summary>
	Private _HashTableData As New Hashtable()

	''' <summary>
	''' Receives one entry per detected problem, so a single row can add several entries; rows are
	''' reported as the zero-based index plus two.
	''' </summary>
	Private _ImportErrors As New List(Of clsLogItem)
	Private _ImportState As New clsImportStat()
	''' <summary>
	''' Moves from NoImport to InProgress in ImportData, may become CancelQuestioned through the
	''' Cancel button, and is always returned to NoImport when a run ends or fails.
	''' </summary>
	Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
	Private _CancelQuery As Boolean = False

	Public Delegate Sub WorkDoneEventHandler()
	Public Event WorkDone As WorkDoneEventHandler
	Public Delegate Sub WorkCanceledEventHandler()
	Public Event WorkCanceled As WorkCanceledEventHandler

	Public Property ShowProgress As Boolean
		Get
			Return _ShowProgress
		End Get
		Set
			_ShowProgress = Value
		End Set
	End Property
	Public ReadOnly Property ImportErrors As List(Of clsLogItem)
		Get
			Return _ImportErrors
		End Get
	End Property
	Public ReadOnly Property ImportStat As clsImportStat
		Get
			Return _ImportState
		End Get
	End Property
	Public Property Properties As clsImport_Excel_BatBase_Properties
		Get
			Return _Properties
		End Get
		Set
			_Properties = Value
		End Set
	End Property
	Public Property GUID_User As String
		Get
			Return _GUID_User
		End Get
		Set
			' The setter trims the value, so assigning Nothing throws a NullReferenceException;
			' the same applies to GUID_Import and FileName.
			_GUID_User = Value.Trim
		End Set
	End Property
	Public Property GUID_Import As String
		Get
			Return _GUID_Import
		End Get
		Set
			_GUID_Import = Value.Trim
		End Set
	End Property
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set
			_App = Value
		End Set
	End Property
	Public Property FileName As String
		Get
			Return _FileName
		End Get
		Set
			_FileName = Value.Trim
		End Set
	End Property
	Public Property WorkState As clsEnums.eImportState
		Get
			Return _WorkState
		End Get
		Set
			_WorkState = Value
		End Set
	End Property
	''' <summary>
	''' Both counters are read from the shared clsImportStat. StartImport sets them, and every
	''' processed row advances them through WorkStep.
	''' </summary>
	Public ReadOnly Property NumToWork As Integer
		Get
			Return _ImportState.NumToWork
		End Get
	End Property
	Public ReadOnly Property NumWorkDone As Integer
		Get
			Return _ImportState.NumDone
		End Get
	End Property
	''' <summary>
	''' Returns Cancel without a message when an import is already running or the connection or
	''' transaction is missing. It shows a message and returns Cancel for a missing file, a missing
	''' sheet, an empty sheet or missing required columns. Otherwise it runs the whole import
	''' synchronously and returns Successful once ImportData returns. That includes a cancelled run
	''' or one in which every row failed, so callers must read the events, ImportErrors and
	''' ImportStat for details.
	''' </summary>
	Public Function StartImport() As clsEnums.eImportResult
		Try
			' Guards against re-entry: during a run, DoEvents lets other UI code call StartImport
			' again, and the state is not NoImport at that point.
			If _WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel
			If _App.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel
			If _App.Database.OLEDBTransaction Is Nothing Then Return clsEnums.eImportResult.Cancel

			If IO.File.Exists(_FileName) = False Then
				MessageBox.Show("Die angegebene Excel-Datei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Return clsEnums.eImportResult.Cancel
			Else
				' Clearing here keeps a run from reusing lookup results or error entries from an
				' earlier run on the same instance.
				_HashTableData.Clear()
				_ImportErrors.Clear()

				' Reads the sheet named BatBase; a Nothing result is treated as the sheet being
				' absent. Only the first table of the returned DataSet is used afterwards.
				_Dataset = _App.NetObjects.Access.ExcelFileToDataset(_FileName, "BatBase", False)

				If _Dataset Is Nothing Then
					MessageBox.Show("Der Import konnte nicht gestartet werden." & vbCrLf & vbCrLf & "Bitte prüfen Sie, ob die angegebene Excel-Datei ein Tabellenblatt mit dem Namen »BatBase« enthält.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return clsEnums.eImportResult.Cancel
				Else
					' The row count becomes the progress maximum and the total to work; NumDone
					' restarts at zero for each run.
					_ImportState.NumToWork = _Dataset.Tables(0).Rows.Count
					_ImportState.NumDone = 0
					If _ImportState.NumToWork = 0 Then
						MessageBox.Show("Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Return clsEnums.eImportResult.Cancel
					Else
						' CheckFields returns an empty string when all required columns exist,
						' otherwise the comma-separated names of the missing ones.
						Dim sCheck As String = CheckFields()
						If sCheck.Trim = "" Then
							If _ShowProgress Then
								_Progress = New frmProgress(False)
								With _Progress
									.AllowCancel = True
									.Title = _App.Version.AppTitle
									.MinValue = 0
									.MaxValue = NumToWork
									.Value = 0
									.Increment = 1
									.InfoText = "BatBase-Daten werden importiert... Bitte warten..."
									' The window is owned by the main window. The Refresh and
									' DoEvents calls let it paint before the row loop blocks the
									' UI thread.
									.Show(_App.System.MainWindow)
									.Refresh()
								End With
								System.Windows.Forms.Application.DoEvents()
							End If

							ImportData()

							Return clsEnums.eImportResult.Successful
						Else
							MessageBox.Show("Es sind nicht alle benötigten Felder in der Excel-Datei vorhanden." & vbCrLf & vbCrLf & "Folgende Felder wurden nicht gefunden:" & vbCrLf & sCheck, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
							Return clsEnums.eImportResult.Cancel
						End If
					End If
				End If
			End If
		Catch ex As Exception
			' Every failure, including those already wrapped by ImportData, is wrapped once more,
			' so the root cause sits in the InnerException chain.
			Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
		End Try
	End Function
	''' <summary>
	''' Appends the name only when the first table lacks that column, adding a comma separator after
	''' the first entry. For example, with Art and Ort missing, the builder ends up holding "Art,
	''' Ort".
	''' </summary>
	Private Sub CheckField(ByVal sFieldName As String, ByRef oSB As System.Text.StringBuilder)
		If ColumnContains(_Dataset.Tables(0), sFieldName) = False Then
			If oSB.ToString.Trim = "" Then
				oSB.Append(sFieldName)
			Else
				oSB.Append(", " & sFieldName)
			End If
		End If
	End Sub
	''' <summary>
	''' Never throws. An exception from reading or parsing is turned into a udtDatum with HasError
	''' set, the field name Datum, the message and the raw text, which the row loop logs like any
	''' other parse error.
	''' </summary>
	Private Function GetDatum(ByVal oRow As DataRow) As clsFunctions.udtDatum
		Dim sDatum As String = ""
		Dim sJahr As String = ""
		Dim sMonat As String = ""
		Dim sTag As String = ""

		Try
			' If the column is missing, sDatum stays empty and the parser receives an empty
			' string. ImportBeobachtungen logs that as a missing date when no error is reported
			' and the result has no value.
			If ColumnContains(_Dataset.Tables(0), "Datum") Then sDatum = CStr(NZ(oRow("Datum"), ""))
			' The year, month and day strings passed here are always empty; only the single Datum
			' cell is parsed.
			Return _App.NetObjects.Functions.GetDatumFromExcelString(sDatum, sJahr, sMonat, sTag, "")
		Catch ex As Exception
			Return New clsFunctions.udtDatum With {.ErrorField = "Datum", .HasError = True, .ErrorText = ex.Message, .ErrorValue = sDatum}
		End Try
	End Function
	''' <summary>
	''' These six columns must exist as headers for an import to start. Empty cells in them are
	''' still caught row by row in ImportBeobachtungen.
	''' </summary>
	Private Function CheckFields() As String
		Dim oSB As New System.Text.StringBuilder()

		CheckField("Beringung", oSB)
		CheckField("Ringnummer", oSB)
		CheckField("Art", oSB)
		CheckField("Datum", oSB)
		CheckField("Beobachter", oSB)
		CheckField("Ort", oSB)

		Return oSB.ToString
	End Function
	''' <summary>
	''' Processes the rows in sheet order. For each row it resolves the mandatory keys (ring number,
	''' species, date, observer, place), checks for duplicates and fills a reused
	''' clsBatBaseBeobachtung from the optional columns. It then stores the record only if no check
	''' marked the row invalid. Each processed row ends in exactly one WorkStep call, so NumDone
	''' tracks the rows handled.
	''' </summary>
	Private Sub ImportBeobachtungen()
		Dim oRow As DataRow
		Dim bIsInvalidRow, bIstBeringung As Boolean
		Dim sDatum As String
		Dim sTypBeringung As String = ""
		Dim sGUID_FundEreignis As String = ""
		Dim lID_Art As Integer
		Dim Datum As clsFunctions.udtDatum
		Dim xDatum As Nullable(Of DateTime)
		Dim sID_Beobach, sGUID_Ort, sWert As String
		Dim oBeobachtung As clsBatBaseBeobachtung = Nothing
		Dim oArt As New clsArt(_App)
		Dim oBatBaseFunctions As New clsBatBaseFunctions(_App)

		Try
			If _Dataset.Tables(0).Rows.Count = 0 Then Exit Sub

			For r As Integer = 0 To _Dataset.Tables(0).Rows.Count - 1
				' Cancellation is only checked between rows, so a row already being stored
				' finishes first. The flag can change mid-loop because the DoEvents calls after
				' each row let the Cancel click be handled.
				If _WorkState = clsEnums.eImportState.CancelQuestioned Then Exit Sub

				oRow = _Dataset.Tables(0).Rows(r)

				' Per-row values are reset here because the variables live outside the loop and
				' would otherwise carry over from the previous row.
				bIsInvalidRow = False
				bIstBeringung = False
				sDatum = ""
				sGUID_FundEreignis = ""
				lID_Art = 0
				xDatum = Nothing
				sID_Beobach = ""
				sGUID_Ort = ""

				' An empty Beringung cell falls back to "0". Only 1, j, true, wahr or x (trimmed,
				' any case) mark a ringing; anything else is treated as a find or reading.
				sTypBeringung = CStr(NZ(oRow("Beringung"), "0"))
				Select Case sTypBeringung.Trim.ToLower
					Case "1", "j", "true", "wahr", "x"
						bIstBeringung = True
					Case Else
				End Select

				sGUID_FundEreignis = NZ(oRow("Ringnummer"), "").ToString.Trim
				If sGUID_FundEreignis.Trim = "" Then
					' The logged row is r + 2; for example, the first data row (r = 0) is reported
					' as row 2.
					_ImportErrors.Add(New clsLogItem(r + 2, "Ringnummer", NZ(oRow("Ringnummer"), "").ToString.Trim, "Keine Ringnummer vorhanden.", 0, True))
					bIsInvalidRow = True
				End If

				If sGUID_FundEreignis.Trim <> "" Then
					' When the helper returns a non-empty ring number, it replaces the text from
					' the sheet; otherwise the sheet value is kept.
					Dim sID As String = oBatBaseFunctions.GetValidDatabaseExistsRingnummer(sGUID_FundEreignis)
					If sID.Trim <> "" Then sGUID_FundEreignis = sID
				End If

				' sTypBeringung is reused from here on as a scratch variable for each cell's
				' trimmed text.
				sTypBeringung = NZ(oRow("Art"), "").ToString.Trim
				If _HashTableData.ContainsKey("Art:" & sTypBeringung) = False Then
					' A numeric cell is taken directly as the species ID without checking that it
					' exists. Text is resolved through ArtFromString, and 0 is cached when no
					' species matches.
					If IsNumber(sTypBeringung) Then
						_HashTableData.Add("Art:" & sTypBeringung, CInt(sTypBeringung))
					Else
						If oArt.ArtFromString(sTypBeringung, BaseClasses.clsEnums.eKategorie.Biologie, False) Then
							_HashTableData.Add("Art:" & sTypBeringung, oArt.ID_Art)
						Else
							_HashTableData.Add("Art:" & sTypBeringung, 0)
						End If
					End If
				End If

				' The key always exists after the block above. An ID of 0 therefore means an
				' unresolved species, whether from a failed match or a cell containing 0.
				If _HashTableData.ContainsKey("Art:" & sTypBeringung) Then lID_Art = CInt(_HashTableData("Art:" & sTypBeringung))
				If lID_Art = 0 Then
					_ImportErrors.Add(New clsLogItem(r + 2, "Art", NZ(oRow("Art"), "").ToString.Trim, "Art konnte nicht ermittelt werden.", 0, True))
					bIsInvalidRow = True
				End If

				' Three outcomes: a parse error is logged with the parser's own field and text; a
				' parse without a value is logged as missing; otherwise the value is kept in
				' xDatum.
				Datum = GetDatum(oRow)
				If Datum.HasError = False Then
					If Datum.Datum.HasValue = False Then
						_ImportErrors.Add(New clsLogItem(r + 2, "Datum", "", "Es wurde kein Datum angegeben.", 0, True))
						bIsInvalidRow = True
					Else
						xDatum = Datum.Datum
					End If
				Else
					_ImportErrors.Add(New clsLogItem(r + 2, Datum.ErrorField, Datum.ErrorValue, Datum.ErrorText, 0, True))
					bIsInvalidRow = True
				End If

				sTypBeringung = NZ(oRow("Beobachter"), "").ToString.Trim
				If _HashTableData.ContainsKey("Beobachter:" & sTypBeringung) = False Then
					' Oracle and PostgreSQL match case-insensitively by upper-casing both sides;
					' other systems compare the trimmed name as written. Single quotes in the cell
					' are doubled so the text stays one SQL literal, and only non-deleted entries
					' with person type 1 qualify.
					Select Case _App.Database.DBMS
						Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
							sWert = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(UPPER(Beobachter))) LIKE UPPER('" & sTypBeringung.Replace("'", "''") & "') AND (Flag_Deleted IS NULL OR Flag_Deleted=0) AND ID_Personentyp=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
						Case Else
							sWert = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(Beobachter)) LIKE '" & sTypBeringung.Replace("'", "''") & "' AND (Flag_Deleted IS NULL OR Flag_Deleted=0) AND ID_Personentyp=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
					End Select
					' A found value is normalised with FormatGUID_Std before caching, so later
					' comparisons see one GUID format.
					If sWert.Trim <> "" Then sWert = FormatGUID_Std(sWert)
					' The result is cached even when empty, so an unknown observer name is queried
					' only once per run but is still logged for every row that uses it.
					_HashTableData.Add("Beobachter:" & sTypBeringung, sWert)
				End If
				If _HashTableData.ContainsKey("Beobachter:" & sTypBeringung) Then sID_Beobach = CStr(_HashTableData("Beobachter:" & sTypBeringung))
				If sID_Beobach.Trim = "" Then
					_ImportErrors.Add(New clsLogItem(r + 2, "Beobachter", NZ(oRow("Beobachter"), "").ToString.Trim, "Beobachter konnte nicht ermittelt werden.", 0, True))
					bIsInvalidRow = True
				End If

				sTypBeringung = NZ(oRow("Ort"), "").ToString.Trim
				If _HashTableData.ContainsKey("Ort:" & sTypBeringung) = False Then
					Select Case _App.Database.DBMS
						Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
							' Same case handling as the observer lookup, restricted to non-deleted
							' places whose GUID appears in tblGeometrieOrtstypen with type ID 22.
							sWert = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Ortsbezeichnung))) LIKE UPPER('" & sTypBeringung.Replace("'", "''") & "') AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=22)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
						Case Else
							sWert = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Ortsbezeichnung)) LIKE '" & sTypBeringung.Replace("'", "''") & "' AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=22)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
					End Select
					If sWert.Trim <> "" Then sWert = FormatGUID_Std(sWert)
					_HashTableData.Add("Ort:" & sTypBeringung, sWert)
				End If
				If _HashTableData.ContainsKey("Ort:" & sTypBeringung) Then sGUID_Ort = CStr(_HashTableData("Ort:" & sTypBeringung))
				If sGUID_Ort.Trim = "" Then
					_ImportErrors.Add(New clsLogItem(r + 2, "Ort", NZ(oRow("Ort"), "").ToString.Trim, "Ort konnte nicht ermittelt werden.", 0, True))
					bIsInvalidRow = True
				End If

				' For a ringing row, the ring number must not already carry a ringing record of
				' this add-in in tblDaten or in tblTrash. Each table is checked separately, so a
				' ring found in both logs two errors for the row.
				If bIstBeringung = True Then
					If sGUID_FundEreignis.Trim <> "" Then
						Select Case _App.Database.DBMS
							Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
								If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer)=UPPER('" & sGUID_FundEreignis.Replace("'", "''") & "') AND ID_AddIn=13 AND ID_Fundtyp=" & BaseClasses.clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
									_ImportErrors.Add(New clsLogItem(r + 2, "Ringnummer", sGUID_FundEreignis, "Beringung bereits vorhanden, wird nicht importiert (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")", 0, True))
									bIsInvalidRow = True
								End If

								If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "UPPER(Ringnummer)=UPPER('" & sGUID_FundEreignis.Replace("'", "''") & "') AND ID_AddIn=13 AND ID_Fundtyp=" & BaseClasses.clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
									_ImportErrors.Add(New clsLogItem(r + 2, "Ringnummer", sGUID_FundEreignis, "Beringung bereits vorhanden, wird nicht importiert (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")", 0, True))
									bIsInvalidRow = True
								End If
							Case Else
								If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & sGUID_FundEreignis.Replace("'", "''") & "' AND ID_AddIn=13 AND ID_Fundtyp=" & BaseClasses.clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
									_ImportErrors.Add(New clsLogItem(r + 2, "Ringnummer", sGUID_FundEreignis, "Beringung bereits vorhanden, wird nicht importiert (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")", 0, True))
									bIsInvalidRow = True
								End If

								If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "Ringnummer='" & sGUID_FundEreignis.Replace("'", "''") & "' AND ID_AddIn=13 AND ID_Fundtyp=" & BaseClasses.clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
									_ImportErrors.Add(New clsLogItem(r + 2, "Ringnummer", sGUID_FundEreignis, "Beringung bereits vorhanden, wird nicht importiert (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")", 0, True))
									bIsInvalidRow = True
								End If
						End Select
					End If
				End If

				' The check for an existing find runs only when all five keys were resolved. A
				' match is counted as not stored and reported as information rather than as an
				' import error.
				If sGUID_FundEreignis.Trim <> "" And xDatum.HasValue = True And sGUID_Ort.Trim <> "" And sID_Beobach.Trim <> "" And lID_Art > 0 Then
					' This always checks against the find/reading type, even when the current row
					' is a ringing.
					If oBatBaseFunctions.ExistOtherBeobachtung(sGUID_FundEreignis, xDatum.Value, sGUID_Ort, sID_Beobach, lID_Art, BaseClasses.clsEnums.eFundTyp.Fund_Ablesung, "") Then
						_ImportState.AddInformation("Wiederfund bereits vorhanden, wird nicht importiert (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")")
						_ImportState.WorkStep(False, False)
						If _Progress Is Nothing = False Then
							_Progress.Value = _ImportState.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
						' Skips the optional columns and the store step; the WorkStep call above
						' already accounts for this row.
						Continue For
					End If
				End If

				' An existing ring number is only reported as information here; it does not block
				' storing the row.
				If bIstBeringung Then
					If oBatBaseFunctions.ExistRingnummer(sGUID_FundEreignis) Then
						_ImportState.AddInformation("Bereits Daten zu dieser Ringnummer vorhanden (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")")
					End If
				End If

				' One object is created on the first row that gets this far and then reused. Each
				' later row passes its ring number to SetNewRingnummerAndClear before the new
				' values are assigned.
				If oBeobachtung Is Nothing Then
					oBeobachtung = New clsBatBaseBeobachtung(_App, "", sGUID_FundEreignis)
				Else
					oBeobachtung.SetNewRingnummerAndClear(sGUID_FundEreignis)
				End If

				' The type follows the Beringung flag. Every stored record is tagged with this
				' run's GUID_Import, marked as coming from the last import and saved with
				' Flag_DataValid set to False.
				With oBeobachtung
					If bIstBeringung Then
						.ID_FundTyp = BaseClasses.clsEnums.eFundTyp.Beringung
					Else
						.ID_FundTyp = BaseClasses.clsEnums.eFundTyp.Fund_Ablesung
					End If
					.ID_Art = lID_Art
					.GUID_Ort = sGUID_Ort
					.GUID_Beobachter = sID_Beobach
					.GUID_Import = _GUID_Import
					.Datum = xDatum
					.Flag_LastImport = True
					.Zusatz.Flag_DataValid = False
				End With

				' The remaining columns are optional. Each is read only when the sheet has that
				' header, and an empty cell leaves the record's value untouched.
				If ColumnContains(_Dataset.Tables(0), "Geschlecht") Then
					sTypBeringung = NZ(oRow("Geschlecht"), "").ToString.Trim
					' Trimmed, case-insensitive short and long forms map to male or female. An
					' empty cell is accepted without setting a value, and any other text marks the
					' row invalid.
					Select Case sTypBeringung.Trim.ToLower
						Case "m", "männlich", "maennlich", "maskulin", "mas"
							oBeobachtung.Zusatz.Geschlecht = BaseClasses.clsEnums.eGeschlecht.Maennlich
						Case "w", "weiblich", "femenin", "f", "fem"
							oBeobachtung.Zusatz.Geschlecht = BaseClasses.clsEnums.eGeschlecht.Weiblich
						Case ""
						Case Else
							_ImportErrors.Add(New clsLogItem(r + 2, "Geschlecht", NZ(oRow("Geschlecht"), "").ToString.Trim, "Geschlecht konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
					End Select
				End If

				If ColumnContains(_Dataset.Tables(0), "Alter") Then
					Dim lAlter As Integer
					sTypBeringung = NZ(oRow("Alter"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Alter:" & sTypBeringung) = False Then
							' The same pattern follows for the other reference columns: a numeric
							' cell is used as the ID as it stands, text is resolved once and
							' cached, and a result of 0 marks the row invalid.
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Alter:" & sTypBeringung, CInt(sTypBeringung))
							Else
								' Age text is resolved through the in-memory reference data of
								' type Alter.
								lAlter = _App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Alter, sTypBeringung)
								_HashTableData.Add("Alter:" & sTypBeringung, lAlter)
							End If
						End If

						If _HashTableData.ContainsKey("Alter:" & sTypBeringung) Then lAlter = CInt(_HashTableData("Alter:" & sTypBeringung))
						If lAlter = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Alter", NZ(oRow("Alter"), "").ToString.Trim, "Alter konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.ID_Alter = lAlter
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Gewicht") Then
					sTypBeringung = NZ(oRow("Gewicht"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						' A dot is turned into a comma before both the check and the conversion,
						' so "7.5" and "7,5" are both stored as 7.5.
						If IsNumber(sTypBeringung.Replace(".", ",")) = False Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Gewicht", NZ(oRow("Gewicht"), "").ToString.Trim, "Keine gültige Angabe für das Gewicht vorhanden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.Masse = CDbl_DE(sTypBeringung.Replace(".", ","))
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Unterarm") Then
					sTypBeringung = NZ(oRow("Unterarm"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If IsNumber(sTypBeringung.Replace(".", ",")) = False Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Unterarm", NZ(oRow("Unterarm"), "").ToString.Trim, "Keine gültige Angabe für die Unterarmlänge vorhanden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.LenUnterarm = CDbl_DE(sTypBeringung.Replace(".", ","))
						End If
					End If
				End If

				' The Zustand column is resolved against the in-memory Verhalten data and stored
				' as ID_Verhalten, not as a separate state field.
				If ColumnContains(_Dataset.Tables(0), "Zustand") Then
					Dim lZustand As Integer
					sTypBeringung = NZ(oRow("Zustand"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Zustand:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Zustand:" & sTypBeringung, CInt(sTypBeringung))
							Else
								lZustand = _App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Verhalten, sTypBeringung)
								_HashTableData.Add("Zustand:" & sTypBeringung, lZustand)
							End If
						End If

						If _HashTableData.ContainsKey("Zustand:" & sTypBeringung) Then lZustand = CInt(_HashTableData("Zustand:" & sTypBeringung))
						If lZustand = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Zustand", NZ(oRow("Zustand"), "").ToString.Trim, "Zustand konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.ID_Verhalten = lZustand
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Habitat") Then
					Dim lHabitat As Integer
					sTypBeringung = NZ(oRow("Habitat"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Habitat:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Habitat:" & sTypBeringung, CInt(sTypBeringung))
							Else
								lHabitat = _App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Habitat, sTypBeringung)
								_HashTableData.Add("Habitat:" & sTypBeringung, lHabitat)
							End If
						End If

						If _HashTableData.ContainsKey("Habitat:" & sTypBeringung) Then lHabitat = CInt(_HashTableData("Habitat:" & sTypBeringung))
						If lHabitat = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Habitat", NZ(oRow("Habitat"), "").ToString.Trim, "Habitat konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.ID_Habitat = lHabitat
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Biotop") Then
					Dim lBiotop As Integer
					sTypBeringung = NZ(oRow("Biotop"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Biotop:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Biotop:" & sTypBeringung, CInt(sTypBeringung))
							Else
								' Biotope text is matched against tblUserRefList entries with list
								' ID 51, using the same upper-case handling on Oracle and
								' PostgreSQL as the other lookups.
								Select Case _App.Database.DBMS
									Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
										lBiotop = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER('" & sTypBeringung.Trim.Replace("'", "''") & "') AND ID_UF=51", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
									Case Else
										lBiotop = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(ItemValue)) LIKE '" & sTypBeringung.Trim.Replace("'", "''") & "' AND ID_UF=51", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
								End Select
								_HashTableData.Add("Biotop:" & sTypBeringung, lBiotop)
							End If
						End If

						If _HashTableData.ContainsKey("Biotop:" & sTypBeringung) Then lBiotop = CInt(_HashTableData("Biotop:" & sTypBeringung))
						If lBiotop = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Biotop", NZ(oRow("Biotop"), "").ToString.Trim, "Biotop konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.Zusatz.ID_Biotop = lBiotop
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Quartiertyp") Then
					Dim lQuartiertyp As Integer
					sTypBeringung = NZ(oRow("Quartiertyp"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Quartiertyp:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Quartiertyp:" & sTypBeringung, CInt(sTypBeringung))
							Else
								lQuartiertyp = _App.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Quartiertyp, sTypBeringung)
								_HashTableData.Add("Quartiertyp:" & sTypBeringung, lQuartiertyp)
							End If
						End If

						If _HashTableData.ContainsKey("Quartiertyp:" & sTypBeringung) Then lQuartiertyp = CInt(_HashTableData("Quartiertyp:" & sTypBeringung))
						If lQuartiertyp = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Quartiertyp", NZ(oRow("Quartiertyp"), "").ToString.Trim, "Quartiertyp konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.ID_Quartiertyp = lQuartiertyp
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Reproduktion") Then
					Dim lReproduktion As Integer
					sTypBeringung = NZ(oRow("Reproduktion"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Reproduktion:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Reproduktion:" & sTypBeringung, CInt(sTypBeringung))
							Else
								Select Case _App.Database.DBMS
									Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
										' A reproduction value matches either the full name or the
										' Kuerzel column, but only among entries flagged with
										' Modul_13=1.
										lReproduktion = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "(LTRIM(RTRIM(UPPER(Reproduktion))) LIKE UPPER('" & sTypBeringung.Trim.Replace("'", "''") & "') OR LTRIM(RTRIM(UPPER(Kuerzel))) LIKE UPPER('" & sTypBeringung.Trim.Replace("'", "''") & "')) AND Modul_13=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
									Case Else
										lReproduktion = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "(LTRIM(RTRIM(Reproduktion)) LIKE '" & sTypBeringung.Trim.Replace("'", "''") & "' OR LTRIM(RTRIM(Kuerzel)) LIKE '" & sTypBeringung.Trim.Replace("'", "''") & "') AND Modul_13=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
								End Select
								_HashTableData.Add("Reproduktion:" & sTypBeringung, lReproduktion)
							End If
						End If

						If _HashTableData.ContainsKey("Reproduktion:" & sTypBeringung) Then lReproduktion = CInt(_HashTableData("Reproduktion:" & sTypBeringung))
						If lReproduktion = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Reproduktion", NZ(oRow("Reproduktion"), "").ToString.Trim, "Reproduktion konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.ID_Reproduktion = lReproduktion
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Verletzung") Then
					Dim lVerletzung As Integer
					sTypBeringung = NZ(oRow("Verletzung"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Verletzung:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Verletzung:" & sTypBeringung, CInt(sTypBeringung))
							Else
								' Injury text is matched against tblUserRefList entries with list
								' ID 46.
								Select Case _App.Database.DBMS
									Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
										lVerletzung = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER('" & sTypBeringung.Trim.Replace("'", "''") & "') AND ID_UF=46", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
									Case Else
										lVerletzung = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(ItemValue)) LIKE '" & sTypBeringung.Trim.Replace("'", "''") & "' AND ID_UF=46", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
								End Select
								_HashTableData.Add("Verletzung:" & sTypBeringung, lVerletzung)
							End If
						End If

						If _HashTableData.ContainsKey("Verletzung:" & sTypBeringung) Then lVerletzung = CInt(_HashTableData("Verletzung:" & sTypBeringung))
						If lVerletzung = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Verletzung", NZ(oRow("Verletzung"), "").ToString.Trim, "Verletzung konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.Zusatz.ID_Verletzung = lVerletzung
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Koerperseite") Then
					Dim lKoerperseite As Integer
					sTypBeringung = NZ(oRow("Koerperseite"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("Koerperseite:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("Koerperseite:" & sTypBeringung, CInt(sTypBeringung))
							Else
								' Body side text is matched against tblUserRefList entries with
								' list ID 45.
								Select Case _App.Database.DBMS
									Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
										lKoerperseite = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER('" & sTypBeringung.Trim.Replace("'", "''") & "') AND ID_UF=45", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
									Case Else
										lKoerperseite = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(ItemValue)) LIKE '" & sTypBeringung.Trim.Replace("'", "''") & "' AND ID_UF=45", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
								End Select
								_HashTableData.Add("Koerperseite:" & sTypBeringung, lKoerperseite)
							End If
						End If

						If _HashTableData.ContainsKey("Koerperseite:" & sTypBeringung) Then lKoerperseite = CInt(_HashTableData("Koerperseite:" & sTypBeringung))
						If lKoerperseite = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "Koerperseite", NZ(oRow("Koerperseite"), "").ToString.Trim, "Koerperseite konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.Zusatz.ID_Koerperseite = lKoerperseite
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "AktuellerZustand") Then
					Dim lID_Zustand As Integer
					sTypBeringung = NZ(oRow("AktuellerZustand"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then
						If _HashTableData.ContainsKey("AktuellerZustand:" & sTypBeringung) = False Then
							If IsNumber(sTypBeringung) Then
								_HashTableData.Add("AktuellerZustand:" & sTypBeringung, CInt(sTypBeringung))
							Else
								' Current condition text is matched against tblUserRefList entries
								' with list ID 47; the result goes to the record's Zusatz part,
								' not to ID_Verhalten.
								Select Case _App.Database.DBMS
									Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
										lID_Zustand = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER('" & sTypBeringung.Trim.Replace("'", "''") & "') AND ID_UF=47", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
									Case Else
										lID_Zustand = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(ItemValue)) LIKE '" & sTypBeringung.Trim.Replace("'", "''") & "' AND ID_UF=47", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
								End Select
								_HashTableData.Add("AktuellerZustand:" & sTypBeringung, lID_Zustand)
							End If
						End If

						If _HashTableData.ContainsKey("AktuellerZustand:" & sTypBeringung) Then lID_Zustand = CInt(_HashTableData("AktuellerZustand:" & sTypBeringung))
						If lID_Zustand = 0 Then
							_ImportErrors.Add(New clsLogItem(r + 2, "AktuellerZustand", NZ(oRow("AktuellerZustand"), "").ToString.Trim, "Aktueller Zustand konnte nicht ermittelt werden.", 0, True))
							bIsInvalidRow = True
						Else
							oBeobachtung.Zusatz.ID_AktuellerZustand = lID_Zustand
						End If
					End If
				End If

				If ColumnContains(_Dataset.Tables(0), "Bemerkung") Then
					sTypBeringung = NZ(oRow("Bemerkung"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then oBeobachtung.Bemerkung = sTypBeringung.Trim
				End If

				' When both Bemerkung and Bemerkungen are filled, the later Bemerkungen value
				' overwrites the earlier one.
				If ColumnContains(_Dataset.Tables(0), "Bemerkungen") Then
					sTypBeringung = NZ(oRow("Bemerkungen"), "").ToString.Trim
					If sTypBeringung.Trim <> "" Then oBeobachtung.Bemerkung = sTypBeringung.Trim
				End If

				' A row with any logged problem is never stored, even if only an optional column
				' failed. It is counted as not done and reported with its ring number and sheet
				' row.
				If bIsInvalidRow = False Then
					' Store(True) returns False when the record could not be saved. That case is
					' reported as information, not as an entry in ImportErrors.
					If oBeobachtung.Store(True) Then
						_ImportState.WorkStep(True, False)
						If _Progress Is Nothing = False Then
							_Progress.Value = _ImportState.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					Else
						_ImportState.AddInformation("Datensatz konnte nicht gespeichert werden (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")")
						_ImportState.WorkStep(False, False)
						If _Progress Is Nothing = False Then
							_Progress.Value = _ImportState.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					End If
				Else
					_ImportState.AddInformation("Datensatz ist fehlerhaft (Ringnummer: " & sGUID_FundEreignis & ", Zeile: " & r + 2 & ")")
					_ImportState.WorkStep(False, False)
					If _Progress Is Nothing = False Then
						_Progress.Value = _ImportState.NumDone
						System.Windows.Forms.Application.DoEvents()
					End If
				End If
			Next
		Catch ex As Exception
			' Resetting the state before rethrowing lets StartImport run again on this instance
			' after a failure.
			_WorkState = clsEnums.eImportState.NoImport
			Throw New Exception("Der Import von Beobachtungen in die Datenbank war nicht erfolgreich.", ex)
		End Try
	End Sub
	''' <summary>
	''' Drives one run and handles its end. It sets InProgress, processes all rows, then reads the
	''' state to tell a confirmed cancel from normal completion. In both cases it closes the
	''' progress window and resets the state before raising the matching event, so handlers can
	''' start a new import.
	''' </summary>
	Private Sub ImportData()
		Try
			_WorkState = clsEnums.eImportState.InProgress

			ImportBeobachtungen()

			Select Case _WorkState
				Case clsEnums.eImportState.CancelQuestioned
					_WorkState = clsEnums.eImportState.NoImport
					If _Progress Is Nothing = False Then
						_Progress.CloseProgress()
						_Progress = Nothing
					End If

					RaiseEvent WorkCanceled()

				Case clsEnums.eImportState.InProgress
					_WorkState = clsEnums.eImportState.NoImport
					If _Progress Is Nothing = False Then
						_Progress.CloseProgress()
						_Progress = Nothing
					End If

					RaiseEvent WorkDone()
			End Select
		Catch ex As Exception
			' On failure no event is raised. The state and the progress window are still cleaned
			' up before the exception is wrapped and passed on to StartImport.
			_WorkState = clsEnums.eImportState.NoImport
			If _Progress Is Nothing = False Then
				_Progress.CloseProgress()
				_Progress = Nothing
			End If

			Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
		End Try
	End Sub
	''' <summary>
	''' Only the application object is set here; FileName has no default and must be assigned before
	''' StartImport.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication)
		_App = Application
	End Sub
	''' <summary>
	''' A confirmation dialog keeps an accidental click from stopping the run. On Yes, only the
	''' state changes; the row loop notices it before its next row, and ImportData then closes the
	''' window and raises WorkCanceled.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
			_WorkState = clsEnums.eImportState.CancelQuestioned
		End If
	End Sub
End Class
