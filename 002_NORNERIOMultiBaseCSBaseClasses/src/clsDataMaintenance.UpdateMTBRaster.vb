' Fills MTB, MTBQ and Raster for places in tblGeometrie and then for observations in tblDaten
' where MTB is still NULL, the WGS84 coordinates lie in a fixed longitude/latitude box, and
' tblLockStatus holds no lock for the row. Each phase pages through its table by ascending ID and
' looks up the TK25 item for each coordinate pair. It then cuts the raster string to the length
' that ID_Toleranz allows and writes the values with one UPDATE. That UPDATE covers every unlocked
' row with the same coordinates and tolerance. A coordinate cache shared by both phases saves
' repeated TK25 lookups, and a processed list keyed by coordinates, tolerance and phase skips
' groups that are already written. A user cancel or the MaxItems_UpdateMTBRaster limit can end the
' run early, and the Finally block logs the total in every case.
Imports System.Runtime.InteropServices.ComTypes
Imports NORNERIO.Standard.Components
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsDataMaintenance

#Region "Selektion"

#Region "DoWork_UpdateMTBRaster"
	''' <summary>
	''' Returns True when the run finishes or the user cancels; any failure is rethrown wrapped
	''' instead of returning False.
	''' </summary>
	Private Function DoWork_UpdateMTBRaster() As Boolean
		Dim intCount As Integer = 0
		Dim lngCount As Integer = 0
		Dim b As New StringBuilder
		Dim ds As DataSet = Nothing
		' Holds keys of the form "x-y-tolerance-phase" for coordinate groups already written in
		' this run; it lives across both phases and all batches.
		Dim objProcessed As New List(Of String)
		' Keyed by "x-y" only, because the TK25 lookup does not depend on tolerance. An entry with
		' MTB 0 and an empty raster records a failed lookup, so that lookup is not repeated.
		Dim objCache As New Dictionary(Of String, udtRasterItem)
		Dim objGebiete As New List(Of String)
		Dim objRasterItem As clsRasterItem
		Dim objCachedRasterItem As udtRasterItem
		' Highest ID seen so far in each phase; the next batch asks only for IDs above it, so
		' paging moves forward even when rows are skipped or left unchanged.
		Dim lngLastID_Daten As Integer = 0
		Dim lngLastID_Ort As Integer = 0
		Dim lngID_Toleranz As Integer = 0
		Dim xWGS84 As Double = 0
		Dim yWGS84 As Double = 0
		Dim strCoordinates As String = ""
		Dim lngMTB As Integer = 0
		Dim lngMTBQ As Integer = 0
		Dim strRaster As String = ""
		' Counts every row taken from a batch, skipped ones included, across both phases; it is
		' checked against MaxItems_UpdateMTBRaster and logged in Finally.
		Dim lngProcessedCountTotal As Integer = 0
		Try
			' Returning here still runs the Finally block, so AllowCancel is reset and the finish
			' message is logged.
			If CancelRequested Then Return True
			If Not Progress Is Nothing Then Progress.AllowCancel = True

			RaiseEvent LogAction("DoWork_UpdateMTBRaster: Start")

			'Alle Treffer, welche die geometrischen Kriterien erfüllen und eine gültige Position der Beobachtung und des Ortes gesetzt ist, zurücksetzen, damit diese neu berechnet werden können
			_App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDaten", "Raster", "NULL,Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection), "MTB IS NULL AND NOT Raster IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
			_App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblGeometrie", "Raster", "NULL,Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection), "MTB IS NULL AND NOT Raster IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
			_App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDaten", "MTBQ", "NULL,Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection), "MTB IS NULL AND NOT MTBQ IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
			_App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblGeometrie", "MTBQ", "NULL,Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection), "MTB IS NULL AND NOT MTBQ IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)

			' Phase 1 handles places and phase 2 observations; phase 2 takes only observations
			' without a place or with Flag_Basisort=1, the same condition its UPDATE uses.
			For i As Integer = 1 To 2
				Select Case i
					Case 1
						' This count sets the progress maximum for the phase; after each batch it
						' is taken again, but only for the log.
						lngCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1", DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
						SetProgressData("Phase 1/2: Orte und Gebiete werden berechnet... Bitte warten...", 0, lngCount)
						If lngCount > 0 Then RaiseEvent LogAction("DoWork_UpdateMTBRaster: Orte und Gebiete werden berechnet: Elemente für die Berechnung: " & FormatTausendertrennzeichen(lngCount))
						System.Windows.Forms.Application.DoEvents()
					Case 2
						lngCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND (GUID_Ort IS NULL OR Flag_Basisort=1)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
						SetProgressData("Phase 2/2: Beobachtungen werden berechnet... Bitte warten...", 0, lngCount)
						If lngCount > 0 Then RaiseEvent LogAction("DoWork_UpdateMTBRaster: Beobachtungen werden berechnet: Elemente für die Berechnung: " & FormatTausendertrennzeichen(lngCount))
						System.Windows.Forms.Application.DoEvents()
				End Select

				' Keyset paging: each pass fetches the next 500 places or 10000 observations with
				' an ID above the last one, using ROWNUM, LIMIT or TOP according to the DBMS.
				Do While True
					Select Case i
						Case 1
							Select Case DataBase.DBMS
								Case eDBMS.eOracle
									ds = DataBase.GetDataset("SELECT * FROM (SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort AS ID_Ort, ID_Toleranz AS ID_Toleranz FROM tblGeometrie WHERE ID_Ort > " & lngLastID_Ort & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 ORDER BY ID_Ort) WHERE ROWNUM < 501")
								Case eDBMS.eMySQL, eDBMS.ePostGreSQL
									ds = DataBase.GetDataset("SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort AS ID_Ort, ID_Toleranz AS ID_Toleranz FROM tblGeometrie WHERE ID_Ort > " & lngLastID_Ort & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 ORDER BY ID_Ort LIMIT 500")
								Case Else
									ds = DataBase.GetDataset("SELECT TOP (500) xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort AS ID_Ort, ID_Toleranz AS ID_Toleranz FROM tblGeometrie WHERE ID_Ort > " & lngLastID_Ort & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 ORDER BY ID_Ort")
							End Select
						Case 2
							Select Case DataBase.DBMS
								Case eDBMS.eOracle
									ds = DataBase.GetDataset("SELECT * FROM (SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Daten AS ID_Daten, ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ID_Daten > " & lngLastID_Daten & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND (GUID_Ort IS NULL OR Flag_Basisort=1) ORDER BY ID_Daten) WHERE ROWNUM < 10001")
								Case eDBMS.eMySQL, eDBMS.ePostGreSQL
									ds = DataBase.GetDataset("SELECT xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Daten AS ID_Daten, ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ID_Daten > " & lngLastID_Daten & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND (GUID_Ort IS NULL OR Flag_Basisort=1) ORDER BY ID_Daten LIMIT 10000")
								Case Else
									ds = DataBase.GetDataset("SELECT TOP (10000) xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Daten AS ID_Daten, ID_Toleranz AS ID_Toleranz FROM tblDaten WHERE ID_Daten > " & lngLastID_Daten & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND (GUID_Ort IS NULL OR Flag_Basisort=1) ORDER BY ID_Daten")
							End Select
					End Select

					' An empty batch is the normal end of a phase.
					If ds.Tables(0).Rows.Count = 0 Then Exit Do

					For Each rowData As DataRow In ds.Tables(0).Rows
						'Abbruch und Progressbar
						If Not Progress Is Nothing Then
							If Progress.IsCancelClicked Then
								' Yes returns True like a regular finish; No clears the flag and
								' carries on with the current row.
								If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Return True
								Progress.IsCancelClicked = False
							End If
							If Not Progress Is Nothing Then Progress.PerformStep()
							intCount += 1
							' intCount reaches 21 before it is reset, so DoEvents runs every 21
							' rows.
							If intCount > 20 Then
								intCount = 0
								System.Windows.Forms.Application.DoEvents()
							End If
						End If

						' Exit Do leaves the paging loop, not just this batch. The total is never
						' reset, so phase 2 then stops at its first row too. Example: with a limit
						' of 300 and 500 places, 300 places are processed and no observations.
						If MaxItems_UpdateMTBRaster > 0 AndAlso lngProcessedCountTotal >= MaxItems_UpdateMTBRaster Then Exit Do
						lngProcessedCountTotal += 1

						Select Case i
							' The ID is stored before any skip below, so later batches never
							' return this row again.
							Case 1 : lngLastID_Ort = NZ(rowData("ID_Ort"), 0)
							Case 2 : lngLastID_Daten = NZ(rowData("ID_Daten"), 0)
						End Select
						lngID_Toleranz = NZ(rowData("ID_Toleranz"), 0)
						' A missing tolerance counts as 1, which is why the UPDATE filters match 0
						' and NULL together with 1.
						If lngID_Toleranz = 0 Then lngID_Toleranz = 1

						xWGS84 = DBValueToDouble(rowData("xWGS84"))
						yWGS84 = DBValueToDouble(rowData("yWGS84"))
						strCoordinates = xWGS84 & "-" & yWGS84

						' Guard for coordinates read as 0; such rows are left untouched.
						If xWGS84 = 0 Or yWGS84 = 0 Then
							Continue For
						Else
							' The earlier UPDATE for this group already covered every matching
							' row, so repeating it would change nothing.
							If objProcessed.Contains(strCoordinates & "-" & lngID_Toleranz & "-" & i) Then
								Continue For
							ElseIf objCache.ContainsKey(strCoordinates) Then
								objCachedRasterItem = objCache(strCoordinates)
							Else
								' The MTBQ cached with the result is the first character of the
								' raster string returned for the point.
								objRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(xWGS84, yWGS84, clsCoordinateSystems.Proj4_WGS84)
								If Not objRasterItem Is Nothing Then
									strRaster = objRasterItem.GetRasterValue(xWGS84, yWGS84, clsCoordinateSystems.Proj4_WGS84, 5, 1)
									objCachedRasterItem = New udtRasterItem
									objCachedRasterItem.MTB = objRasterItem.Value
									objCachedRasterItem.Raster = strRaster
									objCachedRasterItem.MTBQ = strRaster.Substring(0, 1)
									objCache.Add(strCoordinates, objCachedRasterItem)
								Else
									' No TK25 item covers the point; the MTB 0 rule below turns
									' this into an empty raster and MTBQ 0 in the database.
									objCachedRasterItem = New udtRasterItem
									objCachedRasterItem.MTB = 0
									objCachedRasterItem.Raster = ""
									objCachedRasterItem.MTBQ = 0
									objCache.Add(strCoordinates, objCachedRasterItem)
								End If

							End If

							lngMTB = objCachedRasterItem.MTB
							lngMTBQ = objCachedRasterItem.MTBQ
							strRaster = objCachedRasterItem.Raster

							If strRaster.Trim <> "" Then
								' A larger tolerance keeps fewer leading raster characters.
								' Example: a five-character raster with tolerance 3 keeps its
								' first three. Tolerance 8 or 9 drops the raster and sets MTBQ to
								' 0, and any other value leaves the raster as it is.
								Select Case lngID_Toleranz
									Case 1
										strRaster = strRaster.Substring(0, 5)
									Case 2
										strRaster = strRaster.Substring(0, 4)
									Case 3
										strRaster = strRaster.Substring(0, 3)
									Case 4
										strRaster = strRaster.Substring(0, 2)
									Case 5
										strRaster = strRaster.Substring(0, 2)
									Case 6, 7
										strRaster = strRaster.Substring(0, 1)
									Case 8, 9
										strRaster = ""
										lngMTBQ = 0
								End Select
							End If

							' The strings "NULL" and "0" count as no raster and are written as
							' empty.
							If strRaster.Trim.ToUpper = "NULL" Then strRaster = ""
							If strRaster.Trim = "0" Then strRaster = ""

							' Without an MTB sheet, neither the quadrant nor the raster is kept.
							If lngMTB = 0 Then
								lngMTBQ = 0
								strRaster = ""
							End If

							' Phase 2 writes all matching observations in one statement; phase 1
							' also collects dependent places before it writes.
							Select Case i
								Case 2
									b.Clear()
									b.Append("UPDATE tblDaten SET " &
									 "MTB=" & FormatValue(lngMTB) & ", " &
									 "MTBQ=" & FormatValue(lngMTBQ, False, True, "0") & ", " &
									 "Raster=" & FormatValue(strRaster, True, True, "") & ", " &
									 "Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, True) & " ")
									If lngID_Toleranz = 1 Then
										b.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
									Else
										b.Append("WHERE ID_Toleranz=" & lngID_Toleranz & " ")
									End If
									' The coordinate match is a window of ±0.0000001 around the
									' value. Both branches build the same window and differ only
									' in the order of the bounds. Example: x 10.5 matches
									' 10.4999999 to 10.5000001.
									If xWGS84 >= 0 Then
										b.Append("AND xWGS84 >= " & FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & FormatValue(xWGS84 + 0.0000001) & " ")
									Else
										b.Append("AND xWGS84 <= " & FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & FormatValue(xWGS84 - 0.0000001) & " ")
									End If
									If yWGS84 >= 0 Then
										b.Append("AND yWGS84 >= " & FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & FormatValue(yWGS84 + 0.0000001) & " ")
									Else
										b.Append("AND yWGS84 <= " & FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & FormatValue(yWGS84 - 0.0000001) & " ")
									End If
									' Rows that already hold this MTB are left out, so they are
									' not rewritten.
									b.Append("AND (MTB <> " & lngMTB & " OR MTB IS NULL) ")
									' These are the same lock and place filters as in the
									' selection, so the UPDATE touches only rows that phase 2
									' would select.
									b.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND (GUID_Ort IS NULL OR Flag_Basisort=1)")
									DataBase.Execute(b.ToString)

								Case 1
									b.Clear()
									' This SELECT shares the UPDATE's filters and must run before
									' it, because once MTB is written the MTB condition no longer
									' finds these places. It keeps only places referenced by
									' observations with Flag_Basisort=0.
									b.Append("SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie ")
									If lngID_Toleranz = 1 Then
										b.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
									Else
										b.Append("WHERE ID_Toleranz=" & lngID_Toleranz & " ")
									End If
									If xWGS84 >= 0 Then
										b.Append("AND xWGS84 >= " & FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & FormatValue(xWGS84 + 0.0000001) & " ")
									Else
										b.Append("AND xWGS84 <= " & FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & FormatValue(xWGS84 - 0.0000001) & " ")
									End If
									If yWGS84 >= 0 Then
										b.Append("AND yWGS84 >= " & FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & FormatValue(yWGS84 + 0.0000001) & " ")
									Else
										b.Append("AND yWGS84 <= " & FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & FormatValue(yWGS84 - 0.0000001) & " ")
									End If
									b.Append("AND (MTB <> " & lngMTB & " OR MTB IS NULL) ")
									b.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND GUID_Ort IN (SELECT GUID_Ort FROM tblDaten WHERE Flag_Basisort=0 AND NOT GUID_Ort IS NULL)")
									objGebiete.Clear()
									' Reassigning ds does not disturb the outer For Each, which
									' evaluated its rows collection once; the next batch query
									' replaces ds again anyway.
									ds = DataBase.GetDataset(b.ToString)
									For Each rowGebiet As DataRow In ds.Tables(0).Rows
										' GUIDs are normalised with FormatGUID_Std before they are
										' passed to UpdateOrtsdaten.
										objGebiete.Add(FormatGUID_Std(NZ(rowGebiet("GUID_Ort"), "").ToString))
									Next

									b.Clear()
									b.Append("UPDATE tblGeometrie SET " &
									 "MTB=" & FormatValue(lngMTB) & ", " &
									 "MTBQ=" & FormatValue(lngMTBQ, False, True, "0") & ", " &
									 "Raster=" & FormatValue(strRaster, True, True, "") & ", " &
									 "Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, True) & " ")
									If lngID_Toleranz = 1 Then
										b.Append("WHERE (ID_Toleranz IN (1,0) OR ID_Toleranz IS NULL) ")
									Else
										b.Append("WHERE ID_Toleranz=" & lngID_Toleranz & " ")
									End If
									If xWGS84 >= 0 Then
										b.Append("AND xWGS84 >= " & FormatValue(xWGS84 - 0.0000001) & " AND xWGS84 <= " & FormatValue(xWGS84 + 0.0000001) & " ")
									Else
										b.Append("AND xWGS84 <= " & FormatValue(xWGS84 + 0.0000001) & " AND xWGS84 >= " & FormatValue(xWGS84 - 0.0000001) & " ")
									End If
									If yWGS84 >= 0 Then
										b.Append("AND yWGS84 >= " & FormatValue(yWGS84 - 0.0000001) & " AND yWGS84 <= " & FormatValue(yWGS84 + 0.0000001) & " ")
									Else
										b.Append("AND yWGS84 <= " & FormatValue(yWGS84 + 0.0000001) & " AND yWGS84 >= " & FormatValue(yWGS84 - 0.0000001) & " ")
									End If
									b.Append("AND (MTB <> " & lngMTB & " OR MTB IS NULL) ")
									b.Append("AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
									DataBase.Execute(b.ToString)

									' Runs only after the place rows hold their new values. Phase
									' 2 never selects observations with Flag_Basisort=0, and for
									' the places they reference this call is made here instead.
									For Each strGUID_Item As String In objGebiete
										Application.NetObjects.Functions.UpdateOrtsdaten(DataBase, Application.NetObjects.Access, Application.NetObjects.Query, strGUID_Item)
									Next

							End Select
							' The group is recorded after the write even when the UPDATE matched
							' no rows, so it is not tried again in this phase.
							objProcessed.Add(strCoordinates & "-" & lngID_Toleranz & "-" & i)

						End If

					Next

					' This recount only feeds the log; the paging loop ends on an empty batch, not
					' on this count.
					Select Case i
						Case 1
							lngCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1", DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
							If lngCount > 0 Then RaiseEvent LogAction("DoWork_UpdateMTBRaster: Orte und Gebiete werden berechnet: Elemente für die Berechnung: " & FormatTausendertrennzeichen(lngCount))
						Case 2
							lngCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) AND MTB IS NULL AND xWGS84 BETWEEN 5.8333334 AND 16 AND yWGS84 BETWEEN 45 AND 55.1 AND (GUID_Ort IS NULL OR Flag_Basisort=1)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
							If lngCount > 0 Then RaiseEvent LogAction("DoWork_UpdateMTBRaster: Beobachtungen werden berechnet: Elemente für die Berechnung: " & FormatTausendertrennzeichen(lngCount))
					End Select
				Loop
			Next

			Return True
		Catch ex As Exception
			' Any failure, including a failing SQL statement, ends the whole run and keeps the
			' original exception as the inner exception.
			Throw New Exception("Die Datenpflege für MTB-Raster war nicht erfolgreich.", ex)
		Finally
			If Not Progress Is Nothing Then Progress.AllowCancel = False
			' Logs the rows processed in this run, including skipped ones, whether the run
			' finished, was cancelled or failed.
			If lngProcessedCountTotal > 0 Then
				RaiseEvent LogAction("DoWork_UpdateMTBRaster: Fertiggestellt: " & lngProcessedCountTotal & " Elemente berechnet")
			Else
				RaiseEvent LogAction("DoWork_UpdateMTBRaster: Fertiggestellt")
			End If
		End Try
	End Function
#End Region

#End Region

End Class
