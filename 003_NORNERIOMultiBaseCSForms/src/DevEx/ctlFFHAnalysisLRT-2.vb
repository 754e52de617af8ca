' Counts, for each habitat type (LRT) and biogeographic region, how many occurrence sites got
' rating A, B or C for each assessment criterion, and shows the result in the grid. One query
' loads all ratings of the selected data period. The rows are grouped into per-site sets keyed by
' LRT, region and criterion, and each site keeps only its best rating per criterion. A second pass
' queries the criteria defined for each LRT found and writes one table row per criterion and
' region, with counts and shares of A, B, C and unrated sites. The work depends on the control's
' Mode, ID_LRT, Jahr and Bundesland settings and runs between Analysis_Start and Analysis_Stop.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx

	Partial Public Class ctlFFHAnalysisLRT
		Inherits ctlBase

#Region " Declarations "

#End Region

#Region " Methods "

		''' <summary>
		''' FFH: "Tool 3.1a: Stammbewertung-BP: Kriterien einzeln pro Lebensraumtyp: 
		''' Anzahl LRT-Vorkommen mit Bewertung (alle Kriterien sowie Merkmal nach oder vor 2007)" ausführen
		''' </summary>
		Public Sub DoTool_ABC_Auswertung()

			Dim StrBuilder As Text.StringBuilder
			Dim _Dataset As DataSet
			Dim _GUID_Ort As String
			Dim _GUID_Ort_Anh As String
			Dim _ID_LRT As Integer
			Dim _ID_KBSLRT As Integer
			Dim _Bewertung As Integer
			Dim _Anzahl_SPF As Integer
			Dim _Anzahl_A As Integer
			Dim _Anzahl_B As Integer
			Dim _Anzahl_C As Integer

			' The three rating dictionaries map a key "LRT-REGION-ID_KBSLRT" to the site GUIDs
			' whose best rating for that criterion is 1 (A), 2 (B) or 3 (C).
			Dim dctDict_A As Dictionary(Of String, List(Of String))
			Dim dctDict_B As Dictionary(Of String, List(Of String))
			Dim dctDict_C As Dictionary(Of String, List(Of String))
			' Maps "LRT-REGION" to the distinct site GUIDs seen for that LRT in that region; its
			' count is the denominator for every share.
			Dim dctDict_All As Dictionary(Of String, List(Of String))
			' Key is "LRT-REGION-ID_KBSLRT|GUID"; the value is the lowest rating found so far, so
			' each site counts once per criterion.
			Dim dctDictBestresult As Dictionary(Of String, Integer)
			' sskAllLRT holds every LRT met in a usable row; the three region sets decide which
			' region rows the second pass emits, and SortedSet yields the LRTs in ascending order.
			Dim sskAllLRT As SortedSet(Of Integer)
			Dim sskALTLRT As SortedSet(Of Integer)
			Dim sskKONLRT As SortedSet(Of Integer)
			Dim sskALPLRT As SortedSet(Of Integer)

			Dim _Table As DataTable
			Dim _Column As DataColumn
			Dim _Row As DataRow

			' Both early exits happen before Analysis_Start, so no matching Analysis_Stop is owed.
			If _DoWork = True Then Exit Sub
			If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
			Analysis_Start()

			GridControl.Visible = True
			SankeyDiagramControl.Visible = False

			Me.Refresh()

			dctDict_A = New Dictionary(Of String, List(Of String))
			dctDict_B = New Dictionary(Of String, List(Of String))
			dctDict_C = New Dictionary(Of String, List(Of String))
			dctDict_All = New Dictionary(Of String, List(Of String))
			StrBuilder = New Text.StringBuilder
			dctDictBestresult = New Dictionary(Of String, Integer)
			sskAllLRT = New SortedSet(Of Integer)()
			sskALTLRT = New SortedSet(Of Integer)()
			sskKONLRT = New SortedSet(Of Integer)()
			sskALPLRT = New SortedSet(Of Integer)()

			StrBuilder.Append("SELECT tblFFHLRTBewertung.ID_LRT AS ID_LRT, tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, tblFFHLRTBewertung.ID_KBSLRT AS ID_KBSLRT, ")
			StrBuilder.Append("tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_Mapping AS ID_Mapping, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe, ")
			StrBuilder.Append("tblFFHLRTBewertung.Bewertung AS Bewertung, tblFFHLRTBewertung.Bewertung_Gutachterlich AS Bewertung_Gutachterlich, ")
			StrBuilder.Append("tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr ")
			StrBuilder.Append("FROM tblFFHLRTBewertung ")
			StrBuilder.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
			' Two modes restrict the sites to one location type through an extra join; any other
			' mode adds no join and keeps sites of every type.
			Select Case Mode
				Case eFFHMode.Alteinzelvorkommen
					StrBuilder.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
				Case eFFHMode.Gebietsvorkommen
					StrBuilder.Append("INNER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=44 ")
			End Select
			StrBuilder.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
			StrBuilder.Append("WHERE ")
			' Only criteria with a positive ID_Mapping are used, the same filter the criteria
			' query in the second pass applies.
			StrBuilder.Append("tblGeometrie.Flag_Deleted=0 AND tblFFHKBSLRT.ID_Mapping > 0 AND ")
			' An ID_LRT of 0 or less means all habitat types.
			If ID_LRT > 0 Then
				StrBuilder.Append($"tblFFHLRTBewertung.ID_LRT={ID_LRT} AND ")
			End If
			' Both the period flag column and the year range are derived from Jahr, so one Jahr
			' selects a whole data period.
			StrBuilder.Append($"{_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr)}=1 AND ")
			StrBuilder.Append($"Jahr BETWEEN {_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr)} AND {_App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)}")
			StrBuilder.Append(" ORDER BY ID_LRT, ID_Ort_FFH_BfN, tblFFHKBSLRT.ID_KBSLRTGruppe, tblFFHKBSLRT.ID_Sort")

			_Dataset = _App.Database.GetDataset(StrBuilder.ToString)
			For Each _Row In _Dataset.Tables(0).Rows

				' Rows without an LRT or without a BfN site code are ignored, because the region
				' and state lookups below need the code.
				If CInt(NZ(_Row("ID_LRT"), 0)) = 0 Then Continue For
				If CStr(NZ(_Row("ID_Ort_FFH_BfN"), "")) = "" Then Continue For

				_GUID_Ort = FormatGUID_Std(NZ(_Row("GUID_Ort"), "").ToString)

				If IsUGAusgeschlossen(_GUID_Ort) Then Continue For

				_ID_LRT = NZ(_Row("ID_LRT"), 0)
				_ID_KBSLRT = NZ(_Row("ID_KBSLRT"), 0)
				' The federal state is derived from the site's BfN code; a Bundesland of 0 or less
				' turns this filter off.
				If Bundesland > 0 AndAlso
				   _App.NetObjects.Functions.GetBundeslandFromFFHCode(NZ(_Row("ID_Ort_FFH_BfN"), "")) <> Bundesland Then
					Continue For

				End If

				' The LRT is recorded before the region check. An LRT seen only in other regions
				' is still looped over in the second pass, but it yields no rows there.
				If sskAllLRT.Contains(_ID_LRT) = False Then
					sskAllLRT.Add(_ID_LRT)
				End If

				' The region suffix turns the LRT into a per-region key such as "LRT-KON"; rows
				' from any other region are skipped entirely.
				Select Case _App.NetObjects.Functions.GetFFHBioReg(NZ(_Row("ID_Ort_FFH_BfN"), ""))
					Case eBioGeogrRegion.Alpin
						_GUID_Ort_Anh = $"{_ID_LRT}-ALP"
						If sskALPLRT.Contains(_ID_LRT) = False Then
							sskALPLRT.Add(_ID_LRT)
						End If
					Case eBioGeogrRegion.Atlantisch
						_GUID_Ort_Anh = $"{_ID_LRT}-ATL"
						If sskALTLRT.Contains(_ID_LRT) = False Then
							sskALTLRT.Add(_ID_LRT)
						End If
					Case eBioGeogrRegion.Kontinental
						_GUID_Ort_Anh = $"{_ID_LRT}-KON"
						If sskKONLRT.Contains(_ID_LRT) = False Then
							sskKONLRT.Add(_ID_LRT)
						End If
					Case Else
						Continue For
				End Select

				' Each remaining row registers its site here whatever its rating, so sites without
				' a valid rating still count toward Anzahl_SPF and end up as unknown.
				If dctDict_All.ContainsKey(_GUID_Ort_Anh) = False Then
					dctDict_All.Add(_GUID_Ort_Anh, New List(Of String))
				End If
				If dctDict_All(_GUID_Ort_Anh).Contains(_GUID_Ort) = False Then
					dctDict_All(_GUID_Ort_Anh).Add(_GUID_Ort)
				End If

				' An expert rating greater than 0 overrides the computed rating.
				_Bewertung = NZ(_Row("Bewertung"), 0)
				If CInt(NZ(_Row("Bewertung_Gutachterlich"), 0)) > 0 Then
					_Bewertung = NZ(_Row("Bewertung_Gutachterlich"), 0)
				End If

				_GUID_Ort_Anh = $"{_GUID_Ort_Anh}-{_ID_KBSLRT}"
				' Empty lists are created for all three ratings before the range check, so the key
				' lookups in the distribution loop below always find their list.
				If dctDict_A.ContainsKey(_GUID_Ort_Anh) = False Then
					dctDict_A.Add(_GUID_Ort_Anh, New List(Of String))
				End If
				If dctDict_B.ContainsKey(_GUID_Ort_Anh) = False Then
					dctDict_B.Add(_GUID_Ort_Anh, New List(Of String))
				End If
				If dctDict_C.ContainsKey(_GUID_Ort_Anh) = False Then
					dctDict_C.Add(_GUID_Ort_Anh, New List(Of String))
				End If

				' Ratings outside 1 to 3, such as a missing 0, are left out of A, B and C.
				If _Bewertung < 1 OrElse _Bewertung > 3 Then Continue For

				Dim _ResultKey As String = $"{_GUID_Ort_Anh}|{_GUID_Ort}"
				Dim _CurrentValue As Integer

				' The smallest value wins. Example: rows rated 3 and then 2 for the same site and
				' criterion store 2, so the site counts once in B.
				If dctDictBestresult.TryGetValue(_ResultKey, _CurrentValue) = True Then
					If _Bewertung < _CurrentValue Then
						dctDictBestresult(_ResultKey) = _Bewertung
					End If
				Else
					dctDictBestresult.Add(_ResultKey, _Bewertung)
				End If

			Next

			For Each _BestresultItem As KeyValuePair(Of String, Integer) In dctDictBestresult
				' The key is split at its last '|'. The prefix is built only from numbers, region
				' codes and dashes.
				Dim i As Integer = _BestresultItem.Key.LastIndexOf("|"c)
				Dim _Key As String = _BestresultItem.Key.Substring(0, i)
				Dim _Value As String = _BestresultItem.Key.Substring(i + 1)
				' Only values 1 to 3 reach this point, because of the range check in the first
				' loop.
				Select Case _BestresultItem.Value
					Case 1
						dctDict_A(_Key).Add(_Value)
					Case 2
						dctDict_B(_Key).Add(_Value)
					Case 3
						dctDict_C(_Key).Add(_Value)
				End Select
			Next


			' The result table has one row per LRT, region and criterion; count columns are Int32
			' and share columns Double.
			_Table = New DataTable
			_Column = New DataColumn("LRT")
			_Column.DataType = System.Type.GetType("System.String")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("LRT_Name")
			_Column.DataType = System.Type.GetType("System.String")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("BGR")
			_Column.DataType = System.Type.GetType("System.String")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("Kriterium")
			_Column.DataType = System.Type.GetType("System.String")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("ID_Mapping")
			_Column.DataType = System.Type.GetType("System.Int32")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("Merkmal")
			_Column.DataType = System.Type.GetType("System.String")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("Anzahl_SPF")
			_Column.DataType = System.Type.GetType("System.Int32")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("A_Anzahl")
			_Column.DataType = System.Type.GetType("System.Int32")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("A_Anteil")
			_Column.DataType = System.Type.GetType("System.Double")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("B_Anzahl")
			_Column.DataType = System.Type.GetType("System.Int32")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("B_Anteil")
			_Column.DataType = System.Type.GetType("System.Double")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("C_Anzahl")
			_Column.DataType = System.Type.GetType("System.Int32")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("C_Anteil")
			_Column.DataType = System.Type.GetType("System.Double")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("U_Anzahl")
			_Column.DataType = System.Type.GetType("System.Int32")
			_Table.Columns.Add(_Column)
			_Column = New DataColumn("U_Anteil")
			_Column.DataType = System.Type.GetType("System.Double")
			_Table.Columns.Add(_Column)

			' Second pass: the criteria are re-read per LRT, so criteria that no site rated still
			' get a row, with zero counts.
			For Each _ID_LRT In sskAllLRT
				StrBuilder.Clear()
				StrBuilder.Append("SELECT ID_KBSLRT AS ID_KBSLRT, Kriterium AS Kriterium, ID_KBSLRTGruppe AS ID_KBSLRTGruppe, JahrVon AS JahrVon, JahrBis AS JahrBis, ID_Mapping AS ID_Mapping ")
				StrBuilder.Append("FROM tblFFHKBSLRT ")
				StrBuilder.Append($"WHERE ID_LRT={_ID_LRT} AND Flag_Deleted=0 AND ID_Mapping > 0 ")
				StrBuilder.Append("ORDER BY ID_KBSLRTGruppe, ID_Sort")
				_Dataset = _App.Database.GetDataset(StrBuilder.ToString)
				For Each _KBSRow As DataRow In _Dataset.Tables(0).Rows
					' A criterion applies only when Jahr lies in its JahrVon to JahrBis window,
					' where 0 leaves that end open. Example: JahrVon 2010 with Jahr 2007 skips it.
					If CInt(NZ(_KBSRow("JahrVon"), 0)) > 0 AndAlso Jahr < CInt(NZ(_KBSRow("JahrVon"), 0)) Then Continue For
					If CInt(NZ(_KBSRow("JahrBis"), 0)) > 0 AndAlso Jahr > CInt(NZ(_KBSRow("JahrBis"), 0)) Then Continue For

					_ID_KBSLRT = NZ(_KBSRow("ID_KBSLRT"), 0)

					' Continue For inside the Select Case moves on to the next region of this
					' loop, so no row is added for a region where the LRT did not occur.
					For i As Integer = 1 To 3

						Select Case i
							Case 1
								If sskALTLRT.Contains(_ID_LRT) = False Then Continue For
								_GUID_Ort_Anh = $"{_ID_LRT}-ATL"
							Case 2
								If sskKONLRT.Contains(_ID_LRT) = False Then Continue For
								_GUID_Ort_Anh = $"{_ID_LRT}-KON"
							Case 3
								If sskALPLRT.Contains(_ID_LRT) = False Then Continue For
								_GUID_Ort_Anh = $"{_ID_LRT}-ALP"
						End Select

						' The key was reset to "LRT-REGION" just above, because the previous
						' region step extended it with the criterion.
						_Row = _Table.Rows.Add()

						_Row("LRT") = _App.NetObjects.Functions.GetFFHBFNLRTCode(_App, _ID_LRT)

						_Row("LRT_Name") = _App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.tblFFHLRT_Name,
																										   _ID_LRT.ToString, eSprache.Deutsch)

						Select Case i
							Case 1
								_Row("BGR") = "ATL"
							Case 2
								_Row("BGR") = "KON"
							Case 3
								_Row("BGR") = "ALP"
						End Select

						' Groups 1 to 3 get fixed labels; any other group leaves Kriterium empty.
						Select Case CInt(NZ(_KBSRow("ID_KBSLRTGruppe"), 0))
							Case 1
								_Row("Kriterium") = "Habitatstrukturen"
							Case 2
								_Row("Kriterium") = "Arteninventar"
							Case 3
								_Row("Kriterium") = "Beeinträchtigungen"
						End Select
						_Row("ID_Mapping") = NZ(_KBSRow("ID_Mapping"), 0)
						_Row("Merkmal") = NZ(_KBSRow("Kriterium"), "")

						_Anzahl_SPF = 0
						If dctDict_All.ContainsKey(_GUID_Ort_Anh) = True Then
							_Anzahl_SPF = dctDict_All(_GUID_Ort_Anh).Count
						End If
						_Row("Anzahl_SPF") = _Anzahl_SPF

						' With no sites the count and share columns stay empty, and the divisions
						' below never divide by zero.
						If _Anzahl_SPF = 0 Then Continue For

						' Unknown starts at the site total and loses the A, B and C counts in
						' turn.
						Dim _Anzahl_Unbekannt As Integer = _Anzahl_SPF

						_GUID_Ort_Anh = $"{_GUID_Ort_Anh}-{_ID_KBSLRT}"

						_Anzahl_A = 0
						If dctDict_A.ContainsKey(_GUID_Ort_Anh) = True Then
							_Anzahl_A = dctDict_A(_GUID_Ort_Anh).Count
						End If
						_Row("A_Anzahl") = _Anzahl_A
						' Shares are rounded to two decimals with Math.Round's default banker's
						' rounding. Example: 10 sites with A 3, B 4, C 1 give shares 0.3, 0.4 and
						' 0.1, and an unknown count of 2 (share 0.2).
						_Row("A_Anteil") = System.Math.Round(_Anzahl_A / _Anzahl_SPF, 2)
						_Anzahl_Unbekannt -= _Anzahl_A

						_Anzahl_B = 0
						If dctDict_B.ContainsKey(_GUID_Ort_Anh) = True Then
							_Anzahl_B = dctDict_B(_GUID_Ort_Anh).Count
						End If
						_Row("B_Anzahl") = _Anzahl_B
						_Row("B_Anteil") = System.Math.Round(_Anzahl_B / _Anzahl_SPF, 2)
						_Anzahl_Unbekannt -= _Anzahl_B

						_Anzahl_C = 0
						If dctDict_C.ContainsKey(_GUID_Ort_Anh) = True Then
							_Anzahl_C = dctDict_C(_GUID_Ort_Anh).Count
						End If
						_Row("C_Anzahl") = _Anzahl_C
						_Row("C_Anteil") = System.Math.Round(_Anzahl_C / _Anzahl_SPF, 2)
						_Anzahl_Unbekannt -= _Anzahl_C

						' The clamp keeps the unknown count from going negative.
						If _Anzahl_Unbekannt < 0 Then _Anzahl_Unbekannt = 0
						_Row("U_Anzahl") = _Anzahl_Unbekannt
						_Row("U_Anteil") = System.Math.Round(_Anzahl_Unbekannt / _Anzahl_SPF, 2)
					Next

				Next

			Next

			With GridControl

				.BeginUpdate()

				' Only on the first run, the FFH_LRT master table is bound once and unbound again
				' before the result is bound.
				If _IsFirstLoad = True Then
					Dim _Master As BaseClasses.clsMasterData
					_Master = New BaseClasses.clsMasterData(_App, eMasterData.FFH_LRT)
					.DataSource = _Master.Dataset.Tables(0)
					.DataSource = Nothing
					_IsFirstLoad = False
				End If

				SetGridStyle()
				' Column captions, sorting and widths are set after SetDataSource, on the columns
				' the bind has created.
				.SetDataSource(_Table, False, True)

				.SpalteUeberschrift("LRT") = "LRT"
				.SpalteUeberschrift("BGR") = "BGR"
				.SpalteUeberschrift("LRT_Name") = "LRT (Bezeichnung)"
				.SpalteUeberschrift("ID_Mapping") = "ID_Mapping (BfN)"

				.SpalteUeberschrift("Anzahl_SPF") = "Anzahl SPF (verwendet)"
				.SpalteUeberschrift("A_Anzahl") = "A: Anzahl SPF"
				.SpalteUeberschrift("A_Anteil") = "A: Anteil SPF"
				.SpalteUeberschrift("B_Anzahl") = "B: Anzahl SPF"
				.SpalteUeberschrift("B_Anteil") = "B: Anteil SPF"
				.SpalteUeberschrift("C_Anzahl") = "C: Anzahl SPF"
				.SpalteUeberschrift("C_Anteil") = "C: Anteil SPF"
				.SpalteUeberschrift("U_Anzahl") = "Unbekannt: Anzahl SPF"
				.SpalteUeberschrift("U_Anteil") = "Unbekannt: Anteil SPF"

				' Earlier sorting is cleared, then rows are ordered by LRT and within it by BGR,
				' on top of the criterion order from the query.
				.SortierungAufheben()
				.SortierenNach("LRT", False, True)
				.SortierenNach("BGR", False, True)

				.EndUpdate(True)

				.SpaltenbreitenAutomatischAnpassen(400)

			End With

			GridControl.Refresh()

			' Pairs with Analysis_Start above; it runs only when the method reaches its end.
			Analysis_Stop()

		End Sub

#End Region

	End Class

End Namespace
