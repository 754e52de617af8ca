' Checks one observation row against a user-defined rule and, when the rule fails, adds one error
' entry to the shared _Errors list. The rule's field conditions are tested first on the
' observation's own columns and detail rows. Its place conditions are then tested on the matching
' tblGeometrie row and that row's child rows. Its distance conditions are tested last, on the
' observation's coordinates and on the place's geometry. All these tests feed one ErrorCount. In
' ResultModus.One, the first condition that takes its passing branch ends the call with nothing
' recorded. Place lookups use _Dataset and its named relations, so those tables and relations must
' already be loaded.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class clsCheck_MBCS

#Region "Private Methods"

	''' <summary>
	''' Evaluates one rule against one observation row. GUID_Daten becomes the key of any error
	''' entry. xWGS84 and yWGS84 are the observation's position, where 0/0 means no position. The
	''' parameters are ByVal, so the later reuse of xWGS84 and yWGS84 for the place's coordinates
	''' does not reach the caller.
	''' </summary>
	Private Sub Do_CheckBeobachtungen_Row_UserCheck(UserCheck As clsUserCheck, oRow As DataRow, GUID_Daten As String, xWGS84 As Double, yWGS84 As Double)

		Dim Value As String = ""
		Dim String2 As String = ""
		Dim ValueList As List(Of String)
		Dim bMatch As Boolean = False
		Dim bFound As Boolean = False
		Dim aRows() As DataRow
		Dim aRows2() As DataRow
		Dim Distance As Double
		Dim oGeometrie1 As NetTopologySuite.Geometries.Geometry = Nothing
		Dim oGeometrie2 As NetTopologySuite.Geometries.Geometry = Nothing
		Dim ErrorFieldValue As String = ""
		' Counts the conditions that took the error branch. Only zero versus non-zero matters at
		' the end, because at most one error entry is written per call.
		Dim ErrorCount As Integer = 0

		'check modus
		Select Case UserCheck.Modus
			Case clsUserCheck.eModus.Beobachtungen

			' Rules in any other mode are ignored here, so no error can come from them.
			Case Else
				Exit Sub
		End Select

		'alle Feldbedingungen aus Userkontrolle durchlaufen
		For Each oFieldValue As clsUserCheck_FieldValue In UserCheck.FieldValues_Beobachtungen
			' Reset for every condition, so a match on one condition never carries over to the
			' next.
			bMatch = False
			ValueList = oFieldValue.ValueList

			'Wertziel auslesen und vergleichen
			Select Case oFieldValue.Fieldname.Trim.ToLower

				' Checks for filled detail values whose ID_UF is in the list, such as keys
				' {"3","7"}. The condition matches if any detail row with ID_UF 3 or 7 has a
				' non-blank Wert.
				Case "ID_UF".ToLower

					aRows = oRow.GetChildRows("Relation_tblDaten_tblDetails")
					' The column test is only possible when detail rows exist. With no detail rows
					' the condition is still evaluated, and bMatch stays False.
					If aRows.Count > 0 Then
						If aRows(0).Table.Columns.Contains("ID_UF") = False Then Continue For
					End If

					For Each aKey In ValueList
						' Non-numeric keys are skipped, so a list made only of such keys can never
						' match.
						If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(aKey.Trim) = False Then Continue For
						For Each oRow2 In aRows
							' A null ID_UF is read as 0, so a key "0" matches detail rows that
							' have no ID_UF.
							If NZ(oRow2("ID_UF"), 0) = CInt(aKey.Trim) Then
								If NZ(oRow2("Wert"), "").ToString.Trim <> "" Then
									bMatch = True
								End If
							End If
						Next
					Next

					' For Gleich, a match is the passing case and a miss counts an error. For
					' every other relation the meaning is reversed: a miss passes and a match
					' counts.
					Select Case oFieldValue.Relation
						Case clsEnums.eRelation.Gleich
							If bMatch = True Then
								' In One mode a single passing condition clears the whole row,
								' including errors already counted by earlier conditions.
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If
						Case Else
							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If
					End Select

				' Same scheme as ID_UF, but the keys are compared as text, trimmed and
				' case-insensitive, against the UserItem column of the detail rows.
				Case "UserItem".ToLower

					aRows = oRow.GetChildRows("Relation_tblDaten_tblDetails")
					If aRows.Count > 0 Then
						If aRows(0).Table.Columns.Contains("UserItem") = False Then Continue For
					End If

					For Each aKey In ValueList
						For Each oRow2 In aRows
							If NZ(oRow2("UserItem"), "").ToString.Trim.ToLower = aKey.Trim.ToLower Then
								If NZ(oRow2("Wert"), "").ToString.Trim <> "" Then
									bMatch = True
								End If
							End If
						Next
					Next

					Select Case oFieldValue.Relation
						Case clsEnums.eRelation.Gleich
							If bMatch = True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If
						Case Else
							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If
					End Select

				Case Else

					bFound = False

					'value auslesen
					If oRow.Table.Columns.Contains(oFieldValue.Fieldname) = True Then
						bFound = True
						' A DBNull is replaced by the condition's DBNUllValue before the value is
						' lower-cased. GUIDs are brought into one standard format, so that the
						' text comparisons below work on normalised values on both sides.
						Value = NZ(oRow(oFieldValue.Fieldname), oFieldValue.DBNUllValue).ToString.Trim.ToLower
						If IsGUID(Value.Trim) = True Then
							Value = FormatGUID_Std(Value.Trim)
						End If
					Else
						' Only the first tblDatenZusatz child row is read. Any further rows are
						' ignored.
						aRows = oRow.GetChildRows("Relation_tblDaten_tblDatenZusatz")
						If aRows.Length > 0 Then
							If aRows(0).Table.Columns.Contains(oFieldValue.Fieldname) = True Then
								bFound = True
								Value = NZ(aRows(0)(oFieldValue.Fieldname), oFieldValue.DBNUllValue).ToString.Trim.ToLower
								If IsGUID(Value.Trim) = True Then
									Value = FormatGUID_Std(Value.Trim)
								End If
							End If
						End If
					End If

					' A field that exists neither on the row nor on its extra-data row makes the
					' condition count as neither pass nor error.
					If bFound = False Then Continue For

					Select Case oFieldValue.Relation
						Case clsEnums.eRelation.Kleiner
							' The comparison relations accept exactly one numeric limit and a
							' numeric field value. Otherwise the condition is skipped without
							' effect.
							If oFieldValue.ValueList.Count > 1 Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
							' Both sides go through CInt. Example: value "12" against limit "10"
							' gives no match here, so in One mode the row passes.
							If CInt(Value) < CInt(oFieldValue.ValueList(0)) Then bMatch = True

							' For the comparison relations a match counts an error. With Groesser,
							' value 12 and limit 10 give 12 > 10, which counts one error.
							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.KleinerGleich
							If oFieldValue.ValueList.Count > 1 Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
							If CInt(Value) <= CInt(oFieldValue.ValueList(0)) Then bMatch = True

							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.GroesserGleich
							If oFieldValue.ValueList.Count > 1 Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
							If CInt(Value) >= CInt(oFieldValue.ValueList(0)) Then bMatch = True

							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.Groesser
							If oFieldValue.ValueList.Count > 1 Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
							If CInt(Value) > CInt(oFieldValue.ValueList(0)) Then bMatch = True

							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.Gleich
							For Each String1 In ValueList
								String2 = String1.Trim.ToLower
								If IsGUID(String2) = True Then
									String2 = FormatGUID_Std(String2)
								End If
								' Exact comparison of normalised texts. One equal entry in the
								' list is enough for a match.
								If Value = String2 Then bMatch = True
							Next

							If bMatch = True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.Enthaelt
							For Each String1 In ValueList
								String2 = String1.Trim.ToLower
								If IsGUID(String2) = True Then
									String2 = FormatGUID_Std(String2)
								End If
								' Substring test. An entry that is empty after trimming is
								' contained in every value, so it always matches.
								If Value = String2 Or Value.Contains(String2) = True Then bMatch = True
							Next

							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.Enthaelt
							For Each String1 In ValueList
								String2 = String1.Trim.ToLower
								If IsGUID(String2) = True Then
									String2 = FormatGUID_Std(String2)
								End If
								If Value = String2 Or Value.Contains(String2) = True Then bMatch = True
							Next

							If bMatch = True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.BeginntMit
							For Each String1 In ValueList
								String2 = String1.Trim.ToLower
								If IsGUID(String2) = True Then
									String2 = FormatGUID_Std(String2)
								End If
								' Prefix test with the same normalisation. Example: value "abc123"
								' with entry "ABC" matches.
								If Value = String2 Or Value.StartsWith(String2) = True Then bMatch = True
							Next

							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case clsEnums.eRelation.BeginntNichtMit
							For Each String1 In ValueList
								String2 = String1.Trim.ToLower
								If IsGUID(String2) = True Then
									String2 = FormatGUID_Std(String2)
								End If
								' The test is the same prefix test as BeginntMit, but the branches
								' are swapped: a prefix match is the passing case and a miss
								' counts an error.
								If Value = String2 Or Value.StartsWith(String2) = True Then bMatch = True
							Next

							If bMatch = True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Case Else
							For Each String1 In ValueList
								String2 = String1.Trim.ToLower
								If IsGUID(String2) = True Then
									String2 = FormatGUID_Std(String2)
								End If
								' Any other relation uses exact comparison, and here a match
								' counts an error.
								If Value = String2 Then bMatch = True
							Next

							If bMatch <> True Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

					End Select

			End Select

		Next


		'Objektbezogene Bedingungen -- nur wenn es solche Bedingungen gibt
		If UserCheck.FieldValues_Orte.Count > 0 Then

			'ID_Ort auslesen
			Value = NZ(oRow("GUID_Ort"), "").ToString.Trim
			' Leaving here records no error at all, even if the field conditions above already
			' counted some.
			If IsGUID(Value) = False Then
				'Ort nicht verfügbar -- daher check nicht möglich
				Exit Sub
			End If

			'find rows
			aRows = _Dataset.Tables("tblGeometrie").Select("GUID_Ort='" & FormatGUID_DataTable(Value, Standard.BaseClasses.Enums.eDBMS.eMySQL) & "'")
			' The GUID text is formatted in two different ways for the DataTable filter. The
			' second format is tried only when the first finds anything other than exactly one
			' row.
			If aRows.Length <> 1 Then aRows = _Dataset.Tables("tblGeometrie").Select("GUID_Ort='" & FormatGUID_DataTable(Value, Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact) & "'")
			' Both zero and several place rows end the check without an error entry.
			If aRows.Length <> 1 Then
				Exit Sub
			End If

			For Each oFieldValue As clsUserCheck_FieldValue In UserCheck.FieldValues_Orte
				bMatch = False
				ValueList = oFieldValue.ValueList

				'Wertziel auslesen und vergleichen
				Select Case oFieldValue.Fieldname.Trim.ToLower

					Case "ID_Zusatzinfo".ToLower

						aRows2 = aRows(0).GetChildRows("Relation_tblGeometrie_tblGeometrieDetails")
						' Unlike the observation details, place conditions are skipped entirely
						' when the place has no detail rows.
						If aRows2.Count = 0 Then Continue For
						If aRows2(0).Table.Columns.Contains("ID_Zusatzinfo") = False Then Continue For

						For Each aKey In ValueList
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(aKey.Trim) = False Then Continue For
							For Each oRow2 In aRows2
								If NZ(oRow2("ID_Zusatzinfo"), 0) = CInt(aKey.Trim) Then
									If NZ(oRow2("Wert"), "").ToString.Trim <> "" Then
										bMatch = True
									End If
								End If
							Next
						Next

						Select Case oFieldValue.Relation
							Case clsEnums.eRelation.Gleich
								If bMatch = True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If
							Case Else
								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If
						End Select

					Case "ID_Ortstyp".ToLower

						aRows2 = aRows(0).GetChildRows("Relation_tblGeometrie_tblGeometrieOrtstypen")
						If aRows2.Count = 0 Then Continue For
						If aRows2(0).Table.Columns.Contains("ID_Ortstyp") = False Then Continue For

						For Each aKey In ValueList
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(aKey.Trim) = False Then Continue For
							For Each oRow2 In aRows2
								' Place types match on the ID alone. No Wert is checked for them.
								If NZ(oRow2("ID_Ortstyp"), 0) = CInt(aKey.Trim) Then bMatch = True
							Next
						Next

						Select Case oFieldValue.Relation
							Case clsEnums.eRelation.Gleich
								If bMatch = True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If
							Case Else
								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If
						End Select

					Case Else

						bFound = False

						' Other place fields are read only from the tblGeometrie row itself, with
						' no fallback to child rows.
						If aRows(0).Table.Columns.Contains(oFieldValue.Fieldname) = False Then
							Continue For
						End If

						' Normalised exactly like the observation fields, so that the relation
						' cases below behave the same way for place fields.
						Value = NZ(aRows(0)(oFieldValue.Fieldname), oFieldValue.DBNUllValue).ToString.Trim.ToLower
						If IsGUID(Value.Trim) = True Then
							Value = FormatGUID_Std(Value.Trim)
						End If

						Select Case oFieldValue.Relation

							Case clsEnums.eRelation.Kleiner
								If oFieldValue.ValueList.Count > 1 Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
								If CInt(Value) < CInt(oFieldValue.ValueList(0)) Then bMatch = True

								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.KleinerGleich
								If oFieldValue.ValueList.Count > 1 Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
								If CInt(Value) <= CInt(oFieldValue.ValueList(0)) Then bMatch = True

								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.GroesserGleich
								If oFieldValue.ValueList.Count > 1 Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
								If CInt(Value) >= CInt(oFieldValue.ValueList(0)) Then bMatch = True

								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.Groesser
								If oFieldValue.ValueList.Count > 1 Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(oFieldValue.ValueList(0)) = False Then Continue For
								If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = False Then Continue For
								If CInt(Value) > CInt(oFieldValue.ValueList(0)) Then bMatch = True

								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.Gleich
								For Each String1 In ValueList
									String2 = String1.Trim.ToLower
									If IsGUID(String2) = True Then
										String2 = FormatGUID_Std(String2)
									End If
									If Value = String2 Then bMatch = True
								Next

								If bMatch = True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.Enthaelt
								For Each String1 In ValueList
									String2 = String1.Trim.ToLower
									If IsGUID(String2) = True Then
										String2 = FormatGUID_Std(String2)
									End If
									If Value = String2 Or Value.Contains(String2) = True Then bMatch = True
								Next

								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.Enthaelt
								For Each String1 In ValueList
									String2 = String1.Trim.ToLower
									If IsGUID(String2) = True Then
										String2 = FormatGUID_Std(String2)
									End If
									If Value = String2 Or Value.Contains(String2) = True Then bMatch = True
								Next

								If bMatch = True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.BeginntMit
								For Each String1 In ValueList
									String2 = String1.Trim.ToLower
									If IsGUID(String2) = True Then
										String2 = FormatGUID_Std(String2)
									End If
									If Value = String2 Or Value.StartsWith(String2) = True Then bMatch = True
								Next

								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case clsEnums.eRelation.BeginntNichtMit
								For Each String1 In ValueList
									String2 = String1.Trim.ToLower
									If IsGUID(String2) = True Then
										String2 = FormatGUID_Std(String2)
									End If
									If Value = String2 Or Value.StartsWith(String2) = True Then bMatch = True
								Next

								If bMatch = True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

							Case Else
								For Each String1 In ValueList
									String2 = String1.Trim.ToLower
									If IsGUID(String2) = True Then
										String2 = FormatGUID_Std(String2)
									End If
									If Value = String2 Then bMatch = True
								Next

								If bMatch <> True Then
									If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
								Else
									ErrorCount += 1
								End If

						End Select

				End Select

			Next

		End If

		'Distance AND Finden

		If (xWGS84 <> 0 Or yWGS84 <> 0) And UserCheck.SpatialValues_Beobachtungen.Count > 0 Then

			'Transform to Webmercator
			oGeometrie1 = Application.NetObjects.Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84))
			' The point is built from longitude/latitude and projected from EPSG:4326 to
			' EPSG:3857. If the projection fails, all observation distance conditions are skipped.
			If Application.NetObjects.Projection.ProjectGeometry(oGeometrie1, 4326, 3857) = True Then

				For Each oSpatialValue As clsUserCheck_SpatialValue In UserCheck.SpatialValues_Beobachtungen
					For Each oGeometrie In oSpatialValue.GeometrieList
						' Distance is measured between the projected point and each geometry of
						' the condition. Every geometry is tested on its own.
						Distance = oGeometrie1.Distance(oGeometrie)

						' A limit of -1 switches the test off, and that case takes the counting
						' branch too. Example: MaxDistance 500 and distance 650 pass; distance 300
						' counts one error.
						If oSpatialValue.MaxDistance > -1 AndAlso Distance >= oSpatialValue.MaxDistance Then
							If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
						Else
							ErrorCount += 1
						End If

						' Each geometry goes through both the max test and the min test, so a
						' single geometry can add up to two errors.
						If oSpatialValue.MinDistance > -1 AndAlso Distance <= oSpatialValue.MinDistance Then
							If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
						Else
							ErrorCount += 1
						End If

					Next
				Next
			End If
		End If

		'Distance AND Finden --- Objekte ---

		If UserCheck.SpatialValues_Orte.Count > 0 Then

			'objekt ID nicht verfügbar, dann Exit
			Value = NZ(oRow("GUID_Ort"), "").ToString.Trim
			' Same rule as for the place field conditions: without a valid place GUID the call
			' ends and records nothing.
			If IsGUID(Value) = False Then
				Exit Sub
			End If
			aRows = _Dataset.Tables("tblGeometrie").Select("GUID_Ort='" & FormatGUID_DataTable(Value, Standard.BaseClasses.Enums.eDBMS.eMySQL) & "'")
			If aRows.Length <> 1 Then aRows = _Dataset.Tables("tblGeometrie").Select("GUID_Ort='" & FormatGUID_DataTable(Value, Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact) & "'")
			If aRows.Length <> 1 Then
				Exit Sub
			End If


			' The stored WKB geometry is preferred. Only when it is blank, or yields no geometry,
			' do the coordinate columns below serve as a fallback.
			If NZ(aRows(0)("WKB"), "").ToString.Trim <> "" Then
				oGeometrie2 = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(aRows(0)("WKB"), Byte()))
			End If

			If oGeometrie2 Is Nothing Then

				' The parameters are reused for the place's own coordinates. Values out of range,
				' or values that are not numbers, are left at 0.
				xWGS84 = 0
				yWGS84 = 0
				Value = NZ(aRows(0)("xWGS84"), "").ToString.Trim
				If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = True Then
					xWGS84 = CDbl_DE(Value)
					' A longitude outside -180..180, for example 200, is reset to 0. The latitude
					' is still used on its own.
					If xWGS84 < -180 Or xWGS84 > 180 Then xWGS84 = 0
				End If

				Value = NZ(aRows(0)("yWGS84"), "").ToString.Trim
				If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(Value) = True Then
					yWGS84 = CDbl_DE(Value)
					If yWGS84 < -90 Or yWGS84 > 90 Then yWGS84 = 0
				End If

				' Only 0/0 counts as no position. A place at longitude 0 with latitude 47 still
				' gets a point.
				If xWGS84 <> 0 OrElse yWGS84 <> 0 Then
					oGeometrie2 = Application.NetObjects.CreatePoint(xWGS84, yWGS84)
				End If

			End If

			If oGeometrie2 IsNot Nothing Then

				' The place geometry is projected to EPSG:3857 in the same way as the observation
				' point, and is then tested with the same max/min rules.
				If Application.NetObjects.Projection.ProjectGeometry(oGeometrie2, 4326, 3857) = True Then

					For Each oSpatialValue As clsUserCheck_SpatialValue In UserCheck.SpatialValues_Orte
						For Each oGeometrie In oSpatialValue.GeometrieList
							Distance = oGeometrie2.Distance(oGeometrie)

							If oSpatialValue.MaxDistance > -1 AndAlso Distance >= oSpatialValue.MaxDistance Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

							If oSpatialValue.MinDistance > -1 AndAlso Distance <= oSpatialValue.MinDistance Then
								If UserCheck.ResultModus = clsUserCheck.eResultModus.One Then Exit Sub
							Else
								ErrorCount += 1
							End If

						Next
					Next
				End If

			End If
		End If

		'fehlerfall auswerten
		If ErrorCount = 0 Then Exit Sub
		' The rule's fixed text is the default. It is replaced only when the named column exists
		' on the observation row.
		ErrorFieldValue = UserCheck.ErrorFieldValue
		If UserCheck.ErrorFieldValueFieldName.Trim <> "" Then
			If oRow.Table.Columns.Contains(UserCheck.ErrorFieldValueFieldName.Trim) = True Then
				ErrorFieldValue = CStr(NZ(oRow(UserCheck.ErrorFieldValueFieldName.Trim), ""))
				' Numeric IDs in known lookup columns are turned into their German display text.
				' Other numeric fields, and values that are not numbers, are shown as they are.
				If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(ErrorFieldValue) = True Then
					Select Case UserCheck.ErrorFieldValueFieldName.Trim.ToLower
						Case "ID_Nachweistyp".ToLower 'Nachweistyp
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, ErrorFieldValue, clsEnums.eSprache.German)
						Case "ID_Nachweissicherheit".ToLower 'Nachweisqualität
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, ErrorFieldValue, clsEnums.eSprache.German)
						Case "ID_Verhalten".ToLower 'Verhalten
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, ErrorFieldValue, clsEnums.eSprache.German)
						Case "ID_Reproduktion".ToLower 'Reproduktion
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, ErrorFieldValue, clsEnums.eSprache.German)
						Case "ID_Einheit".ToLower 'Einheit
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, ErrorFieldValue, clsEnums.eSprache.German)
						Case "ID_Toleranz".ToLower 'Toleranz
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, ErrorFieldValue, clsEnums.eSprache.German)
						Case "ID_Alter".ToLower 'Alter
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, ErrorFieldValue, clsEnums.eSprache.German)
						Case "ID_Qualitaet".ToLower 'Qualitaet
							ErrorFieldValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, ErrorFieldValue, clsEnums.eSprache.German)
					End Select
				End If
			End If
		End If
		' Exactly one entry per failing row, keyed by GUID_Daten. The number of failed conditions
		' is not passed on.
		_Errors.Add(New clsCheck_MBCS_Item() With {.ErrorMsg = UserCheck.Message, .TableName = UserCheck.TableName, .CheckGroup = UserCheck.Caption, .ErrorFieldName = UserCheck.ErrorFieldName, .ErrorFieldValue = ErrorFieldValue, .ErrorMsgShort = UserCheck.MessageShort, .KeyFieldName = "GUID_Daten", .KeyValue = GUID_Daten, .Type = clsEnums.eCheckMBCSItemType.UserChecks_Beobachtungen})

	End Sub

#End Region


End Class
