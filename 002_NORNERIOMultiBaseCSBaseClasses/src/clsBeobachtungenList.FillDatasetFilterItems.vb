' Builds the SQL column list for observation queries and loads a lightweight list of observations
' from the database, and also handles construction and teardown of the class's datasets.
' GetFieldsSQL combines fixed columns, the entries of _AllFields and the current filter mode,
' quoting aliases according to the DBMS. FillDatasetFilterItems first counts the filtered rows,
' then reads them either in one query or in ID ranges of 100000, turning each row into a
' clsBeobachtungData in _DatasetFilterItems. The constructor needs an application object before
' Reset runs, and Dispose releases the datasets and the item list.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsBeobachtungenList

	Private _WhereClause As String = ""
	Private _UserWhereClause As String = ""
	Private _OrderClause As String = ""
	Private _MaxListCount As Integer = 1000
	Private _FilterDescription As String = ""
	Private _FilterModus As eFilterModus = eFilterModus.KeinFilter
	Private _SQLFieldNames As New Dictionary(Of String, String)
	Private _ColumnCaption As New Dictionary(Of String, String)
	Private _VisibleFields As New List(Of String)
	Private _BasisFields As New List(Of String)
	Private _DisableUserSQL As Boolean = False
	Private _NoFalse As Boolean = False
	Private _NoIntern As Boolean = False
	Private _OnlyProtected As Boolean = False
	''' <summary>
	''' Drives the dynamic part of GetFieldsSQL; each entry is matched trimmed and lowercased
	''' against the fixed column names.
	''' </summary>
	Private _AllFields As New clsCollection
	Private _StdFields As New clsCollection
	''' <summary>
	''' Holds the last SELECT sent by FillDatasetFilterItems; in paged mode this is the query for
	''' the final ID range read.
	''' </summary>
	Private _LastQueryString As String = ""

	''' <summary>
	''' Returns only the comma-separated column list, with no SELECT keyword and no leading comma.
	''' Fixed columns come first, then columns from _AllFields, then the mode-specific and RL
	''' columns.
	''' </summary>
	Private Function GetFieldsSQL(ByVal FilterModus As eFilterModus) As String

		Dim strFieldsSQL As String
		Dim FieldsSQL As Text.StringBuilder
		Dim strLeft As String = "'"
		Dim strRight As String = "'"

		strFieldsSQL = ""
		FieldsSQL = New Text.StringBuilder
		Select Case _App.Database.DBMS
			' Access, SQL Server, SQLite and ODBC get bracketed aliases such as "AS [Datum]";
			' every other DBMS, MySQL included, keeps the single-quote form "AS 'Datum'".
			Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLite, Enums.eDBMS.eAccess, Enums.eDBMS.ODBC
				strLeft = "["
				strRight = "]"
			Case Else
				'Alle anderen DBMS mit Hochkomma ....
		End Select

		' The first column has no leading comma, so every later Append must start with ", " to
		' keep the list valid.
		FieldsSQL.Append(_App.Database.Schema & "tblDaten.xWGS84 AS " & strLeft & "xWGS84" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.yWGS84 AS " & strLeft & "yWGS84" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.Datum AS " & strLeft & "Datum" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.Monat AS " & strLeft & "Monat" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.Jahr AS " & strLeft & "Jahr" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_Art AS " & strLeft & "ID_Art" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_Art_Negativnachweis AS " & strLeft & "ID_Art_Negativnachweis" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_Art_NichtKartiert AS " & strLeft & "ID_Art_NichtKartiert" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.MTB AS " & strLeft & "MTB" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.Raster AS " & strLeft & "Raster" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.LAEACellCode AS " & strLeft & "LAEACellCode" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.LAEARaster AS " & strLeft & "LAEARaster" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.LAEA1Cellcode AS " & strLeft & "LAEA1CellCode" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_Toleranz AS " & strLeft & "ID_Toleranz" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblArten.Art_Deutsch AS " & strLeft & "Art_Deutsch" & strRight)
		FieldsSQL.Append(", " & _App.Database.Schema & "tblArten.Art_Wissenschaftlich AS " & strLeft & "Art_Wissenschaftlich" & strRight)
		' These aliases carry no Schema prefix, so the FROM/JOIN text used with this list has to
		' define TabNegativnachweis and TabNichtKartiert under exactly these names.
		FieldsSQL.Append(", TabNegativnachweis.Art_wissenschaftlich AS " & strLeft & "Art_wissenschaftlich_Negativ" & strRight)
		FieldsSQL.Append(", TabNegativnachweis.Art_deutsch AS " & strLeft & "Art_deutsch_Negativ" & strRight)
		FieldsSQL.Append(", TabNegativnachweis.Autor AS " & strLeft & "Autor_Negativ" & strRight)
		FieldsSQL.Append(", TabNichtKartiert.Art_wissenschaftlich AS " & strLeft & "Art_wissenschaftlich_NKartiert" & strRight)
		FieldsSQL.Append(", TabNichtKartiert.Art_deutsch AS " & strLeft & "Art_deutsch_NKartiert" & strRight)
		FieldsSQL.Append(", TabNichtKartiert.Autor AS " & strLeft & "Autor_NKartiert" & strRight)
		' On Access no DummyArt column is added; on every other DBMS the TabDummyArt relation
		' supplies it.
		Select Case _App.Database.DBMS
			Case Enums.eDBMS.eAccess
			Case Else
				' Für alle anderen müssen wir die Relation erst noch erstellen, da unser "SQL-Dummy" nicht funktioniert ....
				FieldsSQL.Append(", TabDummyArt.Wert AS " & strLeft & "DummyArt" & strRight)
		End Select

		Dim I As Integer
		Dim strFormat As String

		For I = 0 To _AllFields.Count - 1
			strFormat = GetSQLFieldName(_AllFields(I))
			Select Case _AllFields(I).Trim.ToLower
				' These four names are skipped, so they never get a dynamic column from the Case
				' Else branch.
				Case "Datum".ToLower, "Monat".ToLower, "Jahr".ToLower, "Lesezeichen".ToLower
					' Diese Felder nicht aktualisieren, da sie oben schon dazugefügt wurden ....
					Continue For
				' Already selected among the fixed columns above; adding them again would produce
				' duplicate aliases.
				Case "ID_Toleranz".ToLower, "ID_Art".ToLower, "ID_Art_Negativnachweis".ToLower, "ID_Art_NichtKartiert".ToLower, "Art_Deutsch".ToLower, "Art_Wissenschaftlich".ToLower, "DummyArt".ToLower,
					 "MTB".ToLower, "Raster".ToLower, "LAEACellCode".ToLower, "LAEARaster".ToLower, "LAEA1CellCode".ToLower
					' Diese Felder nicht aktualisieren, da sie oben schon dazugefügt wurden ....
					Continue For
				Case "Flag_Filter".ToLower
					' Zuerst prüfen ob wir überhaupt einen Flag_Filter verwenden ....
					Select Case _App.Database.DBMS
						' Only the listed DBMS get a Flag_Filter column; for ODBC or any other
						' DBMS this field adds nothing.
						Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLite, Enums.eDBMS.eMySQL
							' With no FilterTable, the flag is read from tblDaten itself;
							' otherwise it comes from the FilterTable, which is named without the
							' Schema prefix.
							If _App.Database.FilterTable.Trim = "" Then
								' Es wird keine FilterTable verwendet ....
								FieldsSQL.Append(", " & _App.Database.Schema & "tblDaten.Flag_Filter AS " & strLeft & "Flag_Filter" & strRight)
							Else
								FieldsSQL.Append(", " & _App.Database.FilterTable & ".Flag_Filter AS " & strLeft & "Flag_Filter" & strRight)
							End If
					End Select
				Case "Flag_Filter_Ort".ToLower
					Select Case _App.Database.DBMS
						Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLite, Enums.eDBMS.eMySQL
							' Unlike Flag_Filter, there is no tblDaten fallback here: an empty
							' FilterTableOrte means no Flag_Filter_Ort column at all.
							If _App.Database.FilterTableOrte.Trim = "" Then
								' Es wird keine FilterTable Orte verwendet ....
							Else
								FieldsSQL.Append(", " & _App.Database.Schema & _App.Database.FilterTableOrte & ".Flag_Filter AS " & strLeft & "Flag_Filter_Ort" & strRight)
							End If
					End Select
				Case "Geschlecht".ToLower
					' Two columns are added: the stored ID_Geschlecht and an empty text column
					' under the display name Geschlecht.
					FieldsSQL.Append(", " & _App.Database.Schema & "tblDatenZusatz.ID_Geschlecht AS " & strLeft & "ID_Geschlecht" & strRight)
					FieldsSQL.Append(", '' AS " & strLeft & "Geschlecht" & strRight)
				Case "TaxaStatus".ToLower
					' Same pattern as Geschlecht: the ID comes from tblArten and TaxaStatus starts
					' as an empty string.
					FieldsSQL.Append(", " & _App.Database.Schema & "tblArten.ID_TaxaStatus AS " & strLeft & "ID_TaxaStatus" & strRight)
					FieldsSQL.Append(", '' AS " & strLeft & "TaxaStatus" & strRight)
				Case "Erweiterung".ToLower
					FieldsSQL.Append(", '' AS " & strLeft & "Erweiterung" & strRight)
				Case Else
					'Alle anderen Felder werden "dynamisch" hinzugefügt ....
					If IsFieldInclude(_AllFields(I)) Then
						' Only fields accepted by IsFieldInclude are added, using the expression
						' from GetSQLFieldName and the raw field name as alias.
						FieldsSQL.Append(", " & strFormat & " AS " & strLeft & _AllFields(I) & strRight)
					End If
			End Select
		Next

		Select Case FilterModus
			' The duplicate ID is selected only in Duplikate mode, so the join for that mode has
			' to include tblDatenDuplikate.
			Case eFilterModus.Duplikate
				FieldsSQL.Append(", " & _App.Database.Schema & "tblDatenDuplikate.ID_Duplikat AS " & strLeft & "ID_Duplikat" & strRight)
			Case Else
				' Do nothing ....
		End Select

		' Die RL Status (historisch) zurückliefern, wenn Option aktiviert ist und das Feld enthalten ist ....
		If Application.Optionen.ViewSettings.IsShowRLStand Then
			' Checks the 17 fields RL20001 to RL20017; if, for example, RL20005 is included,
			' tblArtenRLStand.RLStand20005 is appended without an AS alias.
			For I = 20001 To 20017
				If IsFieldInclude("RL" & I) Then
					FieldsSQL.Append(", " & _App.Database.Schema & "tblArtenRLStand.RLStand" & I)
				End If
			Next
		End If

		strFieldsSQL = FieldsSQL.ToString


		Return strFieldsSQL

	End Function

	Public Sub New(ByVal Application As clsApplication)

		MyBase.New()

		' With no application object the constructor returns before _App is set and before Reset
		' runs.
		If Application Is Nothing Then Exit Sub
		_App = Application

		Reset()

	End Sub

	''' <summary>
	''' Each member is checked for Nothing and then set to Nothing, so a repeated call does nothing
	''' further.
	''' </summary>
	Public Sub Dispose()

		_DatasetDetailFields?.Dispose()
		_DatasetDetailFields = Nothing

		_DatasetDetailFieldsUser?.Dispose()
		_DatasetDetailFieldsUser = Nothing

		_DatasetAnzahlFields?.Dispose()
		_DatasetAnzahlFields = Nothing

		_DatasetMonitoringFields?.Dispose()
		_DatasetMonitoringFields = Nothing

		_DatasetAufnahmeFields?.Dispose()
		_DatasetAufnahmeFields = Nothing

		_Dataset?.Dispose()
		_Dataset = Nothing

		' The item list is only cleared and released; its clsBeobachtungData entries are not
		' disposed.
		_DatasetFilterItems?.Clear()
		_DatasetFilterItems = Nothing

	End Sub

	''' <summary>
	''' Rebuilds _DatasetFilterItems from the current WhereClause and FilterModus. Below 100000
	''' matching rows, or in Papierkorb mode, it runs one query; otherwise it pages through ID_Daten
	''' in steps of 100000.
	''' </summary>
	Private Sub FillDatasetFilterItems()

		Dim QueryString As Text.StringBuilder
		Dim Dataset As DataSet = Nothing
		Dim IDVon As Integer

		Dim strFields As String = ""
		Dim strWhere As String
		Dim strJoin As String


		Dim intZaehlerSchritte As Integer = 0

		' Without an open OLEDB connection, the method returns and the previous list is left
		' untouched.
		If _App.Database.OLEDBConnection Is Nothing Then
			Exit Sub
		End If

		' The previous list is always discarded, so items from an earlier filter never mix with
		' the new result.
		If _DatasetFilterItems IsNot Nothing Then
			_DatasetFilterItems.Clear()
			_DatasetFilterItems = Nothing
		End If
		_DatasetFilterItems = New List(Of clsBeobachtungData)


		QueryString = New Text.StringBuilder

		' The WHERE text and the join are built once and reused for the count, the min/max queries
		' and the data queries.
		strWhere = GetSQLWhereClause(WhereClause, FilterModus)
		strJoin = GetJoinSQL(FilterModus)

		Dim intRecords As Integer
		If strWhere.Trim <> "" Then
			' The count runs against the same join and filter as the data query, and its result
			' decides between the single-query path and the paged path.
			intRecords = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) AS Anzahl " & strJoin & " WHERE " & strWhere, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
		Else
			intRecords = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) AS Anzahl " & strJoin, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
		End If

		' Papierkorb mode always takes the single-query path, whatever the count, because the
		' paged branch reads its ID bounds from tblDaten.
		If (intRecords < 100000) OrElse (FilterModus = eFilterModus.Papierkorb) Then

			QueryString.Clear()
			QueryString.Append("SELECT ")
			' Only the 16 columns needed by clsBeobachtungData are selected here, not the column
			' list from GetFieldsSQL.
			QueryString.Append("tblDaten.ID_Daten AS ID_Daten, tblDaten.GUID_Daten AS GUID_Daten, tblDaten.ID_Art AS ID_Art, tblDaten.ID_Nachweissicherheit AS ID_Nachweissicherheit, tblDaten.ID_Qualitaet AS ID_Qualitaet, tblDaten.Jahr AS Jahr, " &
								"tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.MTB AS MTB, tblDaten.Raster AS Raster, tblDaten.LAEACellCode AS LAEACellCode, tblDaten.LAEARaster AS LAEARaster, tblDaten.LAEA1CellCode AS LAEA1CellCode, " &
								"tblDaten.ID_Toleranz AS ID_Toleranz, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich ")
			QueryString.Append(GetJoinSQL(FilterModus))
			If strWhere.Trim <> "" Then
				QueryString.Append("WHERE " & strWhere)
			End If

			strFields = QueryString.ToString

			' The AS statements are adjusted for the connection before the table rename, so both
			' the single-query and paged paths produce the same form.
			ReplaceAsStatements(strFields, _App.Database.OLEDBConnection)

			If FilterModus = eFilterModus.Papierkorb Then
				' In Papierkorb mode every tblDaten reference is redirected to tblTrash, so the
				' same query text reads the deleted records.
				strFields = strFields.Replace("tblDaten.", "tblTrash.")
				strFields = strFields.Replace("FROM tblDaten", "FROM tblTrash")
			End If

			_LastQueryString = strFields : Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _LastQueryString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

			' If the query fails, the method leaves with an empty item list.
			If Dataset Is Nothing Then Exit Sub

			For Each Row As DataRow In Dataset.Tables(0).Rows

				' Datensatz hinzufügen ....
				_DatasetFilterItems.Add(New clsBeobachtungData(
													CInt(NZ(Row.Item("ID_Daten"), 0).ToString),
													NZ(Row.Item("GUID_Daten"), "").ToString,
													CInt(NZ(Row.Item("ID_Art"), 0)),
													CInt(NZ(Row.Item("ID_Nachweissicherheit"), 0)),
													CInt(NZ(Row.Item("ID_Qualitaet"), 0)),
													CInt(NZ(Row.Item("Jahr"), 0)),
													CDbl(NZ(Row.Item("xWGS84"), 0)),
													CDbl(NZ(Row.Item("yWGS84"), 0)),
													CDbl(NZ(Row.Item("ID_Toleranz"), 0)),
													CInt(NZ(Row.Item("MTB"), 0)),
													CStr(NZ(Row.Item("Raster"), 0)),
													CInt(NZ(Row.Item("LAEACellCode"), 0)),
													CStr(NZ(Row.Item("LAEARaster"), 0)),
													CInt(NZ(Row.Item("LAEA1CellCode"), 0)),
													NZ(Row.Item("Art_Deutsch"), "").ToString,
													NZ(Row.Item("Art_Wissenschaftlich"), "").ToString))

				intZaehlerSchritte = intZaehlerSchritte + 1
				' The counter passes 5000 on the 5001st row, so the UI message loop runs once per
				' 5001 rows and then the count restarts at 0.
				If intZaehlerSchritte > 5000 Then

					System.Windows.Forms.Application.DoEvents()
					intZaehlerSchritte = 0

				End If

			Next

		Else

			Dim intMaxID As Integer = 0
			Dim intMinID As Integer = 0
			Dim flgLoop As Boolean

			' Query mit Min/Max ....
			If strWhere.Trim <> "" Then
				' Any failure in the min/max queries is swallowed, leaving that bound at 0 so the
				' unfiltered lookup below replaces it.
				Try
					intMinID = CInt(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MIN(ID_Daten)" & GetJoinSQL(FilterModus) & "WHERE " & strWhere, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0))
					intMaxID = CInt(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(ID_Daten)" & GetJoinSQL(FilterModus) & "WHERE " & strWhere, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0))
				Catch ex As Exception
				End Try
			End If
			' Wenn keine Where-Condition existiert ....
			If intMinID = 0 Then
				' With no WHERE clause, or a 0 result, the bounds come from the whole of tblDaten.
				intMinID = _App.NetObjects.Access.DMin(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
			End If
			If intMaxID = 0 Then
				intMaxID = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
			End If

			' Starting one below the minimum lets the first range's "> IDVon" condition include
			' the lowest ID.
			IDVon = intMinID - 1

			QueryString.Clear()
			QueryString.Append("SELECT ")
			QueryString.Append("tblDaten.ID_Daten AS ID_Daten, tblDaten.GUID_Daten AS GUID_Daten, tblDaten.ID_Art AS ID_Art, tblDaten.ID_Nachweissicherheit AS ID_Nachweissicherheit, tblDaten.ID_Qualitaet AS ID_Qualitaet, tblDaten.Jahr AS Jahr, " &
								"tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.MTB AS MTB, tblDaten.Raster AS Raster, tblDaten.LAEACellCode AS LAEACellCode, tblDaten.LAEARaster AS LAEARaster, tblDaten.LAEA1CellCode AS LAEA1CellCode, " &
								"tblDaten.ID_Toleranz AS ID_Toleranz, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich ")
			QueryString.Append(GetJoinSQL(FilterModus))
			QueryString.Append("WHERE ")

			Do
				If strWhere.Trim <> "" Then
					' The user filter is put in parentheses so that any OR inside it cannot escape
					' the ID range condition.
					strFields = QueryString.ToString & "(" & strWhere.Trim & ") AND (tblDaten.ID_Daten > " & IDVon & " AND tblDaten.ID_Daten <= " & (IDVon + 100000) & ")"
				Else
					strFields = QueryString.ToString & " tblDaten.ID_Daten > " & IDVon & " AND tblDaten.ID_Daten <= " & (IDVon + 100000)
				End If
				ReplaceAsStatements(strFields, _App.Database.OLEDBConnection)
				' This check reads the _FilterModus field, whereas the rest of the method uses the
				' FilterModus member.
				If _FilterModus = eFilterModus.Papierkorb Then
					strFields = strFields.Replace("tblDaten.", "tblTrash.")
					strFields = strFields.Replace("FROM tblDaten", "FROM tblTrash")
				End If
				' The previous page's DataSet is disposed before the next one is fetched, so only
				' one page is held at a time.
				_LastQueryString = strFields : Dataset?.Dispose() : Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _LastQueryString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
				' A failed page ends the loop, but items already added from earlier pages stay in
				' the list.
				If Dataset Is Nothing Then
					Exit Do
				End If

				flgLoop = False
				' Example: with min 1 and max 250000, IDVon runs 0, 100000, 200000; at the third
				' range 300000 >= 250000 is true, so three queries are made.
				If (IDVon + 100000) >= intMaxID Then
					flgLoop = True
				End If

				IDVon = IDVon + 100000

				For Each Row As DataRow In Dataset.Tables(0).Rows

					' Datensatz hinzufügen ....
					_DatasetFilterItems.Add(New clsBeobachtungData(
													CInt(NZ(Row.Item("ID_Daten"), 0).ToString),
													NZ(Row.Item("GUID_Daten"), "").ToString,
													CInt(NZ(Row.Item("ID_Art"), 0)),
													CInt(NZ(Row.Item("ID_Nachweissicherheit"), 0)),
													CInt(NZ(Row.Item("ID_Qualitaet"), 0)),
													CInt(NZ(Row.Item("Jahr"), 0)),
													CDbl(NZ(Row.Item("xWGS84"), 0)),
													CDbl(NZ(Row.Item("yWGS84"), 0)),
													CDbl(NZ(Row.Item("ID_Toleranz"), 0)),
													CInt(NZ(Row.Item("MTB"), 0)),
													CStr(NZ(Row.Item("Raster"), 0)),
													CInt(NZ(Row.Item("LAEACellCode"), 0)),
													CStr(NZ(Row.Item("LAEARaster"), 0)),
													CInt(NZ(Row.Item("LAEA1CellCode"), 0)),
													NZ(Row.Item("Art_Deutsch"), "").ToString,
													NZ(Row.Item("Art_Wissenschaftlich"), "").ToString))

					intZaehlerSchritte = intZaehlerSchritte + 1
					If intZaehlerSchritte > 5000 Then

						System.Windows.Forms.Application.DoEvents()
						intZaehlerSchritte = 0

					End If

				Next
				' The flag is checked only after the current page has been added, so the range
				' containing the maximum ID is always read.
				If flgLoop = True Then
					Exit Do
				End If

			Loop

		End If

		' Releases the last DataSet read, whether it came from the single query or from the final
		' page.
		If Dataset IsNot Nothing Then
			Dataset.Dispose()
			Dataset = Nothing
		End If

	End Sub

	''' <summary>
	''' Sets both record-count members back to Nothing.
	''' </summary>
	Public Sub ClearCount()

		_RecordsAll = Nothing
		_RecordsDataset = Nothing

	End Sub

End Class
