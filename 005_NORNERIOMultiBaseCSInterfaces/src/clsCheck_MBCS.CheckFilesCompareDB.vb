' Checks the loaded `_Dataset` and writes each finding to `_Errors` as a `clsCheck_MBCS_Item` with
' a table, field, key and type. `Do_CheckFiles_Row` handles one `tblFiles` row: it looks for the
' file on disk and, if the file is absent, follows `tblFilesMapping` to the owning data or
' geometry record and reports it there. `Do_CheckCompareDB` compares species, observations and
' observers against either the application database or an external comparison database, sending
' keys in batched IN lists sized from `MaxQueryLength`. `Do_CheckUpdateItems` makes three complete
' passes over `_WorkTables`: collect GUIDs, split them, then check updated values. The long loops
' poll `_WorkState` on each step, so a cancel request stops the work and raises `WorkCanceled`.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsCheck_MBCS


#Region "Fields"


#End Region

#Region "Metoden"

#Region "Check Dateien"

	''' <summary>
	''' Reads `GUID_File`, `FileExtension` and `FileName` with nulls turned into empty strings and
	''' trimmed. It then checks for the file on disk and only consults the mapping tables when the
	''' file is absent.
	''' </summary>
	Private Sub Do_CheckFiles_Row(oRow As DataRow)

		Dim _GUID_File As String = ""
		Dim _GUID_Parent As String = ""
		Dim _FileExtension As String = ""

		Dim _FileName As String = ""

		_GUID_File = NZ(oRow("GUID_File"), "").ToString.Trim
		_FileExtension = NZ(oRow("FileExtension"), "").ToString.Trim
		_FileName = NZ(oRow("FileName"), "").ToString.Trim

		' An invalid `GUID_File` is recorded, but the method does not return here, so the file
		' lookup below still runs with the same value.
		If IsGUID(_GUID_File) = False Then
			_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Keine gültige Angabe für GUID_File vorhanden.", .TableName = "tblFiles", .ErrorFieldName = "GUID_File",
				.ErrorFieldValue = _GUID_File, .ErrorMsgShort = "GUID_File fehlt", .KeyFieldName = "GUID_File", .KeyValue = _GUID_File,
					.Type = BaseClasses.clsEnums.eCheckMBCSItemType.FileMissing})
		End If

		' The path is the folder, then the standard-formatted GUID, then the extension as stored,
		' joined with no separator added. The file is therefore found only if `Check_FilesFolder`
		' already ends in a separator and the extension carries its own dot.
		If File.Exists(Check_FilesFolder & FormatGUID_Std(_GUID_File) & _FileExtension) Then
			_CheckData.Count_Files_Exists += 1
		Else

			' Every mapping row for this file is examined on its own, so a file linked to two
			' parents can produce two errors, one per parent that is found.
			Dim _Rows_MappingData As DataRow() = _Dataset.Tables("tblFilesMapping").Select("GUID_File='" & FormatGUID_DataTable(_GUID_File, Application.Database.DBMS) & "'")
			For Each _Row_MappingData As DataRow In _Rows_MappingData
				_GUID_Parent = NZ(_Row_MappingData("GUID_Parent"), "").ToString.Trim
				' Mappings without a parent GUID cannot be traced to an owner and are skipped.
				If GUID_Empty(_GUID_Parent) Then
					Continue For
				End If

				' --> DATEN
				Dim _Count_Daten As Integer = _Dataset.Tables("tblDaten").Select("GUID_Daten='" & FormatGUID_DataTable(_GUID_Parent, Application.Database.DBMS) & "'").Count
				' The owner tables are tried in a fixed order: `tblDaten`, `tblGeometrie`,
				' `tblGeometrieJournal`, `tblGeometrieTimeLine`. The first match reports and moves
				' to the next mapping, so a parent is reported at most once.
				If _Count_Daten > 0 Then
					_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Datei nicht vorhanden.", .TableName = "tblDaten", .ErrorFieldName = "Datei",
				  .ErrorFieldValue = _FileName, .ErrorMsgShort = "Datei nicht vorhanden", .KeyFieldName = "GUID_Daten", .KeyValue = FormatGUID_Std(_GUID_Parent),
						 .Type = BaseClasses.clsEnums.eCheckMBCSItemType.FileMissing})
					Continue For
				End If

				' --> GEOMETRIE
				Dim _Count_Geometrie As Integer = _Dataset.Tables("tblGeometrie").Select("GUID_Ort='" & FormatGUID_DataTable(_GUID_Parent, Application.Database.DBMS) & "'").Count
				If _Count_Geometrie > 0 Then
					_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Datei nicht vorhanden.", .TableName = "tblGeometrie", .ErrorFieldName = "Datei",
				  .ErrorFieldValue = _FileName, .ErrorMsgShort = "Datei nicht vorhanden", .KeyFieldName = "GUID_Ort", .KeyValue = FormatGUID_Std(_GUID_Parent),
						 .Type = BaseClasses.clsEnums.eCheckMBCSItemType.FileMissing})
					Continue For
				End If

				Dim _Count_GeometrieJournal As Integer = _Dataset.Tables("tblGeometrieJournal").Select("GUID_GeometrieJournal='" & FormatGUID_DataTable(_GUID_Parent, Application.Database.DBMS) & "'").Count
				If _Count_GeometrieJournal > 0 Then
					' A journal entry is reported against its location. `_GUID_Parent` is
					' overwritten with the journal row's `GUID_Ort`, so the error key points at
					' the `tblGeometrie` record rather than at the journal row.
					_GUID_Parent = CStr(NZ(_Dataset.Tables("tblGeometrieJournal").Select("GUID_GeometrieJournal='" & FormatGUID_DataTable(_GUID_Parent, Application.Database.DBMS) & "'")(0)("GUID_Ort").ToString, ""))

					_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Datei nicht vorhanden (Gefährdungen, Konflikte, Maßnahmen).", .TableName = "tblGeometrie", .ErrorFieldName = "Datei",
				   .ErrorFieldValue = _FileName, .ErrorMsgShort = "Datei nicht vorhanden (Gefährdungen, Konflikte, Maßnahmen)", .KeyFieldName = "GUID_Ort",
							 .KeyValue = FormatGUID_Std(_GUID_Parent), .Type = BaseClasses.clsEnums.eCheckMBCSItemType.FileMissing})
					Continue For
				End If

				' Timeline entries are treated like journal entries and re-keyed to their
				' `GUID_Ort`. If none of the four tables holds the parent GUID, no error is added
				' for that mapping.
				Dim _Count_GeometrieTimeLine As Integer = _Dataset.Tables("tblGeometrieTimeLine").Select("GUID_GeometrieTimeLine='" & FormatGUID_DataTable(_GUID_Parent, Application.Database.DBMS) & "'").Count
				If _Count_GeometrieTimeLine > 0 Then
					_GUID_Parent = CStr(NZ(_Dataset.Tables("tblGeometrieTimeLine").Select("GUID_GeometrieTimeLine='" & FormatGUID_DataTable(_GUID_Parent, Application.Database.DBMS) & "'")(0)("GUID_Ort").ToString, ""))

					_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Datei nicht vorhanden (Dokumentation).", .TableName = "tblGeometrie", .ErrorFieldName = "Datei",
				   .ErrorFieldValue = _FileName, .ErrorMsgShort = "Datei nicht vorhanden (Dokumentation)", .KeyFieldName = "GUID_Ort",
							 .KeyValue = FormatGUID_Std(_GUID_Parent), .Type = BaseClasses.clsEnums.eCheckMBCSItemType.FileMissing})
					Continue For
				End If

				' --> Weiss nicht
				Continue For

			Next

		End If

	End Sub

#End Region

#Region "CompareDBArten, CompareDBBeobachtungen"

	''' <summary>
	''' Runs up to three independent comparisons: species, observations and observers. Each is
	''' switched on by its own `Check_CompareDB*` flag, and they all share one optional external
	''' connection `_con`.
	''' </summary>
	Private Sub Do_CheckCompareDB()
		' - Arten
		' - Beobachtungen

		Dim _con As Object = Nothing

		Dim _Rows As DataRow()
		Dim _ID_Art As Integer

		Dim _List_ArtenInDb As New List(Of String)

		Dim _StrSqlWhere As New StringBuilder

		Dim _Dataset_Vergleichsdatenbank As DataSet

		Dim _sql As String = ""
		Dim _GUID_Daten As String = ""
		Dim _Name_ArtDaten As String = ""

		Dim _Liste_GUIDDaten As New Dictionary(Of Integer, List(Of String))
		Dim _GUID_Beobachter As String = ""
		Dim _Beobachter As String = ""
		Dim _Ort As String = ""


		' Returns when no comparison is enabled, so no connection is opened needlessly.
		If Check_CompareDBArten = False AndAlso
			 Check_CompareDBBeobachter = False AndAlso
			 Check_CompareDBBeobachtungen = False Then
			Exit Sub
		End If

		' An external comparison with a blank connection string ends the check without recording
		' any error.
		If Check_CompareDBExtern = True AndAlso
			 Check_CompareDBExternConnectionString.Trim = "" Then
			Exit Sub
		End If

		' The `Finally` block closes `_con` on every exit from here on, including the cancel and
		' connection-failure `Exit Sub` paths. When no external database is used, `_con` stays
		' `Nothing` and nothing is closed.
		Try
		If Check_CompareDBExtern Then
			' --> Verbindung zur Externen DB herstellen

			_con = Application.NetObjects.Access.ConnectDataBase_ConnectionString(Check_CompareDBExternConnectionString)

			' A failed connection is reported as a single general error with empty table and key
			' fields, and no comparison runs.
			If _con Is Nothing Then
				' --> Keine Verbindung möglich
				_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Keine Verbindung zur Vergleichsdatenbank möglich.", .TableName = "",
						  .ErrorFieldName = "", .ErrorFieldValue = "", .KeyFieldName = "", .KeyValue = "", .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Fehler})
				Exit Sub
			Else
				' --> Verbindung öffnen
				Application.NetObjects.Access.OpenConnection(_con)
			End If
		End If

		If Check_CompareDBArten = True Then

			SetProgressText("Vergleichsdatenbank: Prüfe Arten")
			SetProgressValues(1, 0)

			' Builds two collections from the local data. `_Liste_GUIDDaten` maps each species ID
			' to the `GUID_Daten` of every row using it. `_List_ArtenInDb` holds each distinct ID
			' once, as text, in first-seen order. Dummy, negative-record and not-mapped species
			' are left out of both.
			For Each _Row As DataRow In _Dataset.Tables("tblDaten").Rows
				_ID_Art = CInt(NZ(_Row("ID_Art"), 0))

				' Prüfen ob Dummy angabe
				If Application.NetObjects.Functions.IsDummyArt(_ID_Art) Then Continue For

				' Prüfen ob Negativnachweis
				If Application.NetObjects.Functions.IsNegativNachweis(_ID_Art) Then Continue For

				' Prüfen ob Nicht Kartiert
				If Application.NetObjects.Functions.IsNichtKartiert(_ID_Art) Then Continue For

				' Gueltige Art ermittelt

				' - Alle verwendeten Arten ermitteln
				If _Liste_GUIDDaten.ContainsKey(_ID_Art) = False Then _Liste_GUIDDaten.Add(_ID_Art, New List(Of String))
				_Liste_GUIDDaten(_ID_Art).Add(CType(NZ(_Row("GUID_Daten"), ""), String))

				If _List_ArtenInDb.Contains(CStr(_ID_Art)) Then Continue For

				_List_ArtenInDb.Add(CStr(_ID_Art))
			Next

			SetProgressText("Vergleichsdatenbank: Prüfe Arten")
			SetProgressValues(_List_ArtenInDb.Count, 0)

			_Counter = 0
			_StrSqlWhere.Clear()
			For i As Integer = 0 To _List_ArtenInDb.Count - 1
				PerformStepMaster()
				_Counter += 1

				' `_Counter` reaches 11 on every eleventh step, which triggers an extra `DoEvents`
				' and a reset to 0.
				If _Counter > 10 Then
					_Counter = 0
					System.Windows.Forms.Application.DoEvents()
				End If

				' `CancelQuestioned` is acknowledged by setting `NoWork` and raising
				' `WorkCanceled`. `NoWork` alone exits silently. Either way, batches already
				' queried keep their errors.
				Select Case _WorkState
					Case eExportState.CancelQuestioned
						_WorkState = eExportState.NoWork

						RaiseEvent WorkCanceled()
						Exit Sub

					Case eExportState.NoWork
						Exit Sub
				End Select


				If _StrSqlWhere.Length > 0 Then _StrSqlWhere.Append(",")

				_StrSqlWhere.Append(_List_ArtenInDb(i))

				' A batch is sent once the comma list exceeds `MaxQueryLength - 100`, or at the
				' last ID. For example, with `MaxQueryLength` 1000, the list is flushed once it
				' passes 900 characters, leaving 100 for the surrounding SQL.
				If _StrSqlWhere.Length > Application.Database.MaxQueryLength - 100 OrElse
					i = _List_ArtenInDb.Count - 1 Then
					' Returns the batch IDs that exist in the comparison `tblArten` but have no
					' `tblDaten` row with `Jahr` at or above the current year minus 10. An ID
					' missing from `tblArten` altogether is not returned and so is not reported.
					_sql = "SELECT ID_Art AS ID_Art FROM tblArten WHERE tblArten.ID_Art IN (" & _StrSqlWhere.ToString &
						  ") AND NOT tblArten.ID_Art IN " &
						  "(SELECT DISTINCT tblDaten.ID_Art FROM tblDaten WHERE tblDaten.Jahr >= " & CStr(Now.Year - 10) & ")"

					If _con Is Nothing Then
						_Dataset_Vergleichsdatenbank = Application.Database.GetDataset(_sql)
					Else
						_Dataset_Vergleichsdatenbank = Application.NetObjects.Access.GetDataSet(_con, _sql, Application.Database.CommandTimeOut)
					End If

					' - Rows durchlaufen
					For Each _Row_Arten As DataRow In _Dataset_Vergleichsdatenbank.Tables(0).Rows
						' A null `ID_Art` arrives as 0 and is skipped before the lookup in
						' `_Liste_GUIDDaten`.
						_ID_Art = CInt(NZ(_Row_Arten("ID_Art"), 0))
						If _ID_Art = 0 Then Continue For
						_Name_ArtDaten = Application.NetObjects.ArtData.ArtData(_ID_Art).DisplayText

						' --> Nicht vorhanden
						For Each _GUID_Daten In _Liste_GUIDDaten(_ID_Art)
							' One error is added per local `tblDaten` row that uses the species,
							' so a species used by five rows yields five errors. The loop reuses
							' the outer `_GUID_Daten` variable as its iteration variable.
							_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Art in den letzten 10 Jahren nicht in Vergleichsdatenbank vorhanden.", .TableName = "tblDaten", .ErrorFieldName = "Art",
										  .ErrorFieldValue = _Name_ArtDaten, .ErrorMsgShort = "kein Nachweis in letzten 10 Jahren",
										  .KeyFieldName = "GUID_Daten", .KeyValue = FormatGUID_Std(_GUID_Daten), .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Compare_ArtMissing})
						Next

					Next

					' The builder is emptied after each sent batch so the next batch starts a
					' fresh IN list.
					_StrSqlWhere.Clear()
				End If
			Next
		End If

		' --------------------------------------------------------------

		If Check_CompareDBBeobachtungen = True Then

			SetProgressText("Vergleichsdatenbank: Prüfe Beobachtungen")
			' Progress is measured per `tblDaten` row, because every row's GUID is compared.
			SetProgressValues(_Dataset.Tables("tblDaten").Rows.Count, 0)

			_Counter = 0
			_StrSqlWhere.Clear()
			For i As Integer = 0 To _Dataset.Tables("tblDaten").Rows.Count - 1
				PerformStepMaster()
				_Counter += 1

				If _Counter > 10 Then
					_Counter = 0
					System.Windows.Forms.Application.DoEvents()
				End If

				Select Case _WorkState
					Case eExportState.CancelQuestioned
						_WorkState = eExportState.NoWork

						RaiseEvent WorkCanceled()
						Exit Sub

					Case eExportState.NoWork
						Exit Sub
				End Select

				_GUID_Daten = CStr(NZ(_Dataset.Tables("tblDaten").Rows(i)("GUID_Daten"), "")).ToString

				If _StrSqlWhere.Length > 0 Then _StrSqlWhere.Append(",")
				If _con Is Nothing Then
					' The GUID literal is formatted for whichever connection the query will run
					' on, so the IN syntax matches the database being queried.
					_StrSqlWhere.Append(FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection))
				Else
					_StrSqlWhere.Append(FormatGUID(_GUID_Daten, _con))
				End If

				' The flush margin here is 500 characters instead of 100. The same IN list is
				' reused for both the `tblDaten` query and the `tblTrash` query.
				If _StrSqlWhere.Length > Application.Database.MaxQueryLength - 500 OrElse
					i = _Dataset.Tables("tblDaten").Rows.Count - 1 Then

					' Any local observation whose GUID already exists in the comparison `tblDaten`
					' is reported as already present.
					_sql = "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE GUID_Daten IN (" & _StrSqlWhere.ToString & ")"

					If _con Is Nothing Then
						_Dataset_Vergleichsdatenbank = Application.Database.GetDataset(_sql)
					Else
						_Dataset_Vergleichsdatenbank = Application.NetObjects.Access.GetDataSet(_con, _sql, Application.Database.CommandTimeOut)
					End If


					' - Rows durchlaufen
					For Each _Row_Arten As DataRow In _Dataset_Vergleichsdatenbank.Tables(0).Rows
						_GUID_Daten = CStr(NZ(_Row_Arten("GUID_Daten"), "")).ToString
						_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Beobachtung in Vergleichsdatenbank bereits vorhanden.", .TableName = "tblDaten", .ErrorFieldName = "GUID_Daten",
									.ErrorFieldValue = _GUID_Daten, .ErrorMsgShort = "Beobachtung bereits vorhanden", .KeyFieldName = "GUID_Daten",
										 .KeyValue = FormatGUID_Std(_GUID_Daten), .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Compare_BeobachtungExists})
					Next


					' Im Papierkorb
					_sql = "SELECT GUID_Daten AS GUID_Daten FROM tblTrash WHERE GUID_Daten IN (" & _StrSqlWhere.ToString & ")"
					' The same batch is checked against `tblTrash`, so a GUID present in both
					' comparison tables produces two errors.
					If _con Is Nothing Then
						_Dataset_Vergleichsdatenbank = Application.Database.GetDataset(_sql)
					Else
						_Dataset_Vergleichsdatenbank = Application.NetObjects.Access.GetDataSet(_con, _sql, Application.Database.CommandTimeOut)
					End If

					' - Rows durchlaufen
					For Each _Row_Arten As DataRow In _Dataset_Vergleichsdatenbank.Tables(0).Rows
						_GUID_Daten = CStr(NZ(_Row_Arten("GUID_Daten"), "")).ToString
						_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Beobachtung in Vergleichsdatenbank bereits vorhanden (Papierkorb).", .TableName = "tblTrash", .ErrorFieldName = "GUID_Daten",
									.ErrorFieldValue = _GUID_Daten, .ErrorMsgShort = "Beobachtung bereits vorhanden (Papierkorb)",
										 .KeyFieldName = "GUID_Daten", .KeyValue = FormatGUID_Std(_GUID_Daten), .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Compare_BeobachtungExists})
					Next

					_StrSqlWhere.Clear()
				End If
			Next

		End If

		' --------------------------------------------------------------

		If Check_CompareDBBeobachter Then

			SetProgressText("Vergleichsdatenbank: Prüfe Beobachter")
			SetProgressValues(1, 0)

			' - Datenfeld für Beobachter erzeugen
			For Each _Row As DataRow In _Dataset.Tables("tblDaten").Rows
				' First pass over the local data. Observers are keyed by standard-formatted GUID,
				' their `tblDaten` rows are counted, and a display name is resolved from the local
				' `tblBeobachter`.
				_GUID_Beobachter = FormatGUID_Std(CStr(NZ(_Row("GUID_Beobachter"), "")).ToString)
				If _CheckData.Beobachter_CountData.ContainsKey(_GUID_Beobachter) = False Then
					_CheckData.Beobachter_CountData.Add(_GUID_Beobachter, 0)
					_CheckData.Beobachter_Name.Add(_GUID_Beobachter, "")
				End If

				' Counts how many local `tblDaten` rows reference this observer.
				_CheckData.Beobachter_CountData(_GUID_Beobachter) += 1

				_Rows = _Dataset.Tables("tblBeobachter").Select("GUID_Beobachter='" & FormatGUID_DataTable(_GUID_Beobachter,
																																														Application.Database.DBMS) & "'")

				If _Rows.Count > 0 Then
					_Beobachter = CStr(NZ(_Rows(0)("Beobachter"), ""))
					_Ort = CStr(NZ(_Rows(0)("Ort"), ""))

					' The display name gets the place in parentheses when `Ort` is not blank, for
					' example `Beobachter` "A" and `Ort` "B" become "A (B)". Observers missing
					' from `tblBeobachter` keep an empty name.
					If _Ort.Trim <> "" Then _Beobachter &= " (" & _Ort & ")"
					_CheckData.Beobachter_Name(_GUID_Beobachter) = _Beobachter
				End If
			Next

			SetProgressText("Vergleichsdatenbank: Prüfe Beobachter")
			SetProgressValues(1, 0)

			_Counter = 0
			_StrSqlWhere.Clear()
			For i As Integer = 0 To _CheckData.Beobachter_Name.Count - 1
				PerformStepMaster()
				_Counter += 1

				If _Counter > 10 Then
					_Counter = 0
					System.Windows.Forms.Application.DoEvents()
				End If

				Select Case _WorkState
					Case eExportState.CancelQuestioned
						_WorkState = eExportState.NoWork

						RaiseEvent WorkCanceled()
						Exit Sub

					Case eExportState.NoWork
						Exit Sub
				End Select

				' Observers without a resolved name add nothing to the IN list but still advance
				' progress and can still trigger the final flush.
				If _CheckData.Beobachter_Name(_CheckData.Beobachter_Name.Keys(i)).Trim <> "" Then

					' ---------------------------------------------------------------------
					If _StrSqlWhere.Length > 0 Then _StrSqlWhere.Append(",")

					_StrSqlWhere.Append(FormatValue(_CheckData.Beobachter_Name(_CheckData.Beobachter_Name.Keys(i)).ToUpper, True))
				End If

				' The `Length > 0` guard prevents sending a query with an empty IN list when the
				' last names in a batch are all blank.
				If _StrSqlWhere.Length > 0 AndAlso
					(_StrSqlWhere.Length > Application.Database.MaxQueryLength - 100 OrElse
					i = _CheckData.Beobachter_Name.Count - 1) Then

					_sql = "SELECT GUID_Beobachter AS GUID_Beobachter, Beobachter AS Beobachter, " &
								"Ort AS Ort FROM tblBeobachter WHERE UPPER(tblBeobachter.Beobachter) IN (" & _StrSqlWhere.ToString & ")"

					If _con Is Nothing Then
						_Dataset_Vergleichsdatenbank = Application.Database.GetDataset(_sql)
					Else
						_Dataset_Vergleichsdatenbank = Application.NetObjects.Access.GetDataSet(_con, _sql, Application.Database.CommandTimeOut)
					End If

					' Each returned observer gets the same "name (place)" display form. It is then
					' compared without regard to case against every local display name.
					For Each _Row As DataRow In _Dataset_Vergleichsdatenbank.Tables(0).Rows
						_GUID_Beobachter = FormatGUID_Std(CStr(NZ(_Row("GUID_Beobachter"), "")).ToString)
						_Beobachter = CStr(NZ(_Row("Beobachter"), ""))
						_Ort = CStr(NZ(_Row("Ort"), ""))
						If _Ort.Trim <> "" Then _Beobachter &= " (" & _Ort & ")"

						For Each _KeyPair As KeyValuePair(Of String, String) In _CheckData.Beobachter_Name
							If _KeyPair.Value.ToUpper = _Beobachter.ToUpper Then
								' A match with the same GUID is the same observer and is not a
								' conflict. `Continue For` moves on to the next local name.
								If GUID_Equal(_KeyPair.Key, _GUID_Beobachter) Then
									Continue For
								End If

								' The first differing GUID found for a local observer is stored in
								' `Beobachter_GUID_Beobachter_CompareDB` and reported. Later
								' matches for that observer, in this or later batches, are
								' ignored, so each local observer is reported at most once.
								If _CheckData.Beobachter_GUID_Beobachter_CompareDB.ContainsKey(_KeyPair.Key) = False Then
									_CheckData.Beobachter_GUID_Beobachter_CompareDB.Add(_KeyPair.Key, _GUID_Beobachter)

									_Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Beobachter in Vergleichsdatenbank mit " &
											"anderer GUID_Beobachter bereits vorhanden. (" & FormatGUID_Std(_GUID_Beobachter) & ")", .TableName = "tblBeobachter", .ErrorFieldName = "Beobachter",
											.ErrorFieldValue = _KeyPair.Value, .ErrorMsgShort = "Beobachter bereits vorhanden",
											.KeyFieldName = "GUID_Beobachter", .KeyValue = FormatGUID_Std(_KeyPair.Key),
											.Type = BaseClasses.clsEnums.eCheckMBCSItemType.Compare_BeobachterExists})
								End If
							End If
						Next
					Next

					_StrSqlWhere.Clear()
				End If
			Next
		End If

		Finally
			' --> Verbindung zur externen DB schließen
			If TypeOf _con Is System.Data.IDbConnection Then DirectCast(_con, System.Data.IDbConnection).Close()
		End Try

	End Sub

#End Region

#Region "Helper Prozedures"

	''' <summary>
	''' Does nothing when update checking is off or when the check runs on the internal database.
	''' Otherwise it loads the replaced GUIDs and then runs three passes.
	''' </summary>
	Private Sub Do_CheckUpdateItems()

		If Check_UpdatedItems = False Then Exit Sub
		If IsCheckInternDataBase Then Exit Sub

		' GUIDs_Replace ermitteln

		SetProgressValues(1, 0)
		SetProgressText("Lade bereits ersetzte Elemente")
		' `_GUIDs_Replace` is filled before the passes below run.
		_GUIDs_Replace = Application.NetObjects.Functions.GetGUIDsReplaced(Application)

		Dim _Dataset_GUIDsTabelle As DataSet
		Dim _Table As clsTable

		' The passes run in a fixed order, and each completes for all tables before the next
		' begins: collect GUIDs per table, split them, then check the values. A `False` from any
		' helper ends the whole check. `tblGeometrieTimeLine` is skipped in all three passes.
		For Each _TableName As clsTables.eTables In _WorkTables
			' - Element zunächst ignorieren
			If _TableName = clsTables.eTables.tblGeometrieTimeLine Then Continue For

			' Cancellation is polled once per table, so a request takes effect only between
			' tables.
			Select Case _WorkState
				Case eExportState.CancelQuestioned
					_WorkState = eExportState.NoWork

					RaiseEvent WorkCanceled()
					Exit Sub

				Case eExportState.NoWork
					Exit Sub

				Case Else
					_Table = New clsTable(_TableName)
					' Progress is reset to a scale of 100 for each table before its GUIDs are
					' collected.
					SetProgressValues(100, 0)

					SetProgressText(_Table.TableName & ": Stelle Datensätze zusammen")
					_Dataset_GUIDsTabelle = GetGUIDDataset(_Table.TableName, _Table.KeyFieldName)

					If AddGUIDsToGUIDCollection(_TableName, _Dataset_GUIDsTabelle, _Table.KeyFieldName) = False Then
						Exit Sub

					End If
			End Select
		Next

		For Each _TableName As clsTables.eTables In _WorkTables
			' - Element zunächst ignorieren
			If _TableName = clsTables.eTables.tblGeometrieTimeLine Then Continue For

			Select Case _WorkState
				Case eExportState.CancelQuestioned
					_WorkState = eExportState.NoWork

					RaiseEvent WorkCanceled()
					Exit Sub

				Case eExportState.NoWork
					Exit Sub

				Case Else
					If SplittGUIDs(_TableName) = False Then
						Exit Sub

					End If
			End Select
		Next

		For Each _TableName As clsTables.eTables In _WorkTables
			' - Element zunächst ignorieren
			If _TableName = clsTables.eTables.tblGeometrieTimeLine Then Continue For

			Select Case _WorkState
				Case eExportState.CancelQuestioned
					_WorkState = eExportState.NoWork

					RaiseEvent WorkCanceled()
					Exit Sub

				Case eExportState.NoWork
					Exit Sub

				Case Else
					If CheckUpdateValues(_TableName) = False Then
						Exit Sub
					End If
			End Select

		Next

	End Sub

	''' <summary>
	''' Advances the master progress and pumps window messages on every call. This lets a cancel
	''' click update `_WorkState` before the calling loop checks it.
	''' </summary>
	Private Sub PerformStepMaster()
		_Progress.PerformStepMaster()
		System.Windows.Forms.Application.DoEvents()
	End Sub


#End Region

#End Region


End Class
