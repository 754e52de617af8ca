Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Text
Imports System.Data.OleDb
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions
Imports NetTopologySuite.Geometries
Imports DotSpatial.Topology
Imports NORNERIO.MultiBaseCS.Tables


Partial Public Class clsOrt
#Region " Public Methods "



	Public Sub CheckFFHBewertungen()
	Dim ds As DataSet = Nothing

		' A species link takes precedence. LRT assessments are only refreshed when there is no
		' species ID, and if neither ID is set, nothing is queried.
		If ID_Art_FFH_BfN > 0 Then
			ds = Application.Database.GetDataset("SELECT DISTINCT(Jahr) AS Jahr FROM tblFFHBewertung WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & ID_Art_FFH_BfN)

			For Each r As DataRow In ds.Tables(0).Rows
				' Each distinct year is re-checked separately, and a NULL year is passed as 0.
				Application.NetObjects.Functions.CheckFFHBewertungen(Application, ID_Art_FFH_BfN, GUID_Ort, clsGlobalFunctions.NZ(r("Jahr"), 0), Application.System.Bundesland, True, 1)
			Next

		ElseIf ID_LRT_FFH_BfN > 0 Then
			ds = Application.Database.GetDataset("SELECT DISTINCT(Jahr) AS Jahr FROM tblFFHLRTBewertung WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_LRT=" & ID_LRT_FFH_BfN)

			For Each r As DataRow In ds.Tables(0).Rows
				Application.NetObjects.Functions.CheckFFHLRTBewertungen(Application, ID_LRT_FFH_BfN, GUID_Ort, clsGlobalFunctions.NZ(r("Jahr"), 0), Application.System.Bundesland, True)
			Next
		End If

		' ds stays Nothing when neither branch ran.
		If ds IsNot Nothing Then
			ds.Dispose()
			ds = Nothing
		End If
	End Sub

#End Region

#Region " Private Methods "

	''' <summary>
	''' Die Daten im Attribut noch einmal abspeichern und in einer Transaktion dabei ggf. automatisch in die anderen Tabellen kopieren
	''' </summary>
	''' <param name="Force">Force-Parameter zum zwingenden Speichern der Daten</param>
	Private Function Store_For_Daten(Optional ByVal Force As Boolean = False) As Boolean
	Dim u As clsFunctions.udtOrtsdaten

		' Force saves even without recorded changes, for example to push the current values again.
		If Force = False Then
			If _HasChangesForDaten = False Then Return True
		End If

		' Grid values are recomputed before copying, so that a changed coordinate or tolerance
		' never saves stale MTB or raster values.
		If _IsRasterValuesCalc = False Then UpdateRasterValues()

		u = New clsFunctions.udtOrtsdaten
		u.GUID_Ort = _GUID_Ort
		u.Ortsbezeichnung = _Ortsbezeichnung
		u.MTB = _MTB
		u.MTBQ = _MTBQ
		u.Raster = _Raster
		u.LAEACellCode = _LAEACellCode
		u.LAEARaster = _LAEARaster
		u.LAEA1CellCode = _LAEA1CellCode
		u.Region = _Region
		u.Biotop = _Biotop
		u.Hoehe = _Hoehe
		u.ID_Toleranz = _ID_Toleranz
		u.xWGS84 = _xWGS84
		u.yWGS84 = _yWGS84

		' A literal "0" or "NULL" raster is stored as empty.
		If u.Raster.Trim = "0" Then u.Raster = ""
		If u.LAEARaster.Trim = "0" Then u.LAEARaster = ""

		If u.Raster.Trim.ToUpper = "NULL" Then u.Raster = ""
		If u.LAEARaster.Trim.ToUpper = "NULL" Then u.LAEARaster = ""

		' Die Daten in die Ortsdaten übertragen
		_App.NetObjects.Functions.UpdateOrtsdaten(_App, u)

		' The flag is cleared only after UpdateOrtsdaten has run.
		_HasChangesForDaten = False

		' For bat and bird sites, all records of this site that are not locked lose their checked
		' status, because their site data just changed.
		If IsBatBaseOrt = True Or IsBirdBaseOrt = True Then
			' Alle Daten vom Ort (wenn nicht gesperrt) als nicht geprüft kennzeichnen
			_App.NetObjects.Functions.Reset_FlagValid(_App, "", Nothing, "", "", "", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", True, True, True, False)
		End If

		' Returns True in every path, including when nothing needed saving.
		Return True
	End Function

	''' <summary>Speichert die Daten der Region im Attribut Mapping_Regionen in die Datenbank</summary>
	''' <remarks>
	''' Es werden v.a. alle Daten aus dem Attribut innerhalb der Transaktion gelöscht und wieder neu eingefügt.
	''' Der Parameter _HasChangesMappingRegionen wird auf False gesetzt.
	''' </remarks>
	Public Sub Store_Mapping_Regionen()
	Dim SQL As String

		' Nothing means the mappings were never loaded, so stored rows are left untouched.
		If _Mapping_Regionen Is Nothing Then Return
		If _HasChangesMappingRegionen = False Then Return

		' If the list is empty, all rows of this site are deleted. Otherwise, only regions that
		' are no longer listed are deleted.
		SQL = Mapping_Regionen_INSQL(False)

		If SQL.Trim = "" Then
			' Alle Regionen löschen
			_App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieRegionMapping WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
		Else
			' Alle anderen Regionen löschen
			_App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieRegionMapping WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Region IN (" & SQL & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
		End If

		For Each i As clsRegionMappingDaten In _Mapping_Regionen
			' Inherited regions are never written for this site.
			If i.IsInherit = True Then
				' Nicht verwenden
			Else
				Dim sbSQL As StringBuilder

				' This is an upsert, with one count query per region in the current transaction.
				If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieRegionMapping", "GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Region" & "=" & clsGlobalFunctions.FormatGUID(i.GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
					' Datensatz nicht vorhanden -> Einfügen
					sbSQL = New StringBuilder
					sbSQL.Append("INSERT INTO tblGeometrieRegionMapping (GUID_GeometrieRegionMapping,GUID_Ort,GUID_Region,Datum_Start,Datum_Ende) VALUES (")
					sbSQL.Append(clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ",")
					sbSQL.Append(clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ",")
					sbSQL.Append(clsGlobalFunctions.FormatGUID(i.GUID_Region, _App.Database.OLEDBConnection, ",", True) & ",")

					' A date that is missing or not a valid date is written as NULL.
					If i.Datum_Start.HasValue = True Then
						If IsDate(i.Datum_Start.Value) = True Then
							sbSQL.Append(clsGlobalFunctions.FormatDate(i.Datum_Start.Value, _App.Database.OLEDBConnection, False) & ",")
						Else
							sbSQL.Append("NULL,")
						End If
					Else
						sbSQL.Append("NULL,")
					End If

					If i.Datum_Ende.HasValue = True Then
						If IsDate(i.Datum_Ende.Value) = True Then
							sbSQL.Append(clsGlobalFunctions.FormatDate(i.Datum_Ende.Value, _App.Database.OLEDBConnection, False))
						Else
							sbSQL.Append("NULL")
						End If
					Else
						sbSQL.Append("NULL")
					End If

					sbSQL.Append(")")
				Else
					' Datensatz vorhanden -> Update
					sbSQL = New StringBuilder
					' Update always writes both dates, so a date missing in the list clears the
					' stored one.
					sbSQL.Append("UPDATE tblGeometrieRegionMapping SET ")

					If i.Datum_Start.HasValue = True Then
						If IsDate(i.Datum_Start.Value) = True Then
							sbSQL.Append("Datum_Start=" & clsGlobalFunctions.FormatDate(i.Datum_Start.Value, _App.Database.OLEDBConnection, False) & ",")
						Else
							sbSQL.Append("Datum_Start=NULL,")
						End If
					Else
						sbSQL.Append("Datum_Start=NULL,")
					End If

					If i.Datum_Ende.HasValue = True Then
						If IsDate(i.Datum_Ende.Value) = True Then
							sbSQL.Append("Datum_Ende=" & clsGlobalFunctions.FormatDate(i.Datum_Ende.Value, _App.Database.OLEDBConnection, False) & " ")
						Else
							sbSQL.Append("Datum_Ende=NULL ")
						End If
					Else
						sbSQL.Append("Datum_Ende=NULL ")
					End If

					sbSQL.Append("WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Region" & "=" & clsGlobalFunctions.FormatGUID(i.GUID_Region, _App.Database.OLEDBConnection, ",", True))
				End If

				' Daten einfügen
				_App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
			End If
		Next i

		_HasChangesMappingRegionen = False
	End Sub

	''' <summary>Speichert die Ortstypen im Attribut Mapping_Ortstypen in die Datenbank</summary>
	''' <remarks>
	''' Nicht mehr enthaltene Ortstypen werden gelöscht, fehlende eingefügt.
	''' Der Parameter _HasChangesMappingOrtsTypen wird auf False gesetzt.
	''' </remarks>
	Public Sub Store_Mapping_Ortstypen()
	Dim SQL As String

		' Nothing means the types were never loaded, so stored rows are left untouched.
		If _Mapping_Ortstypen Is Nothing Then Return
		If _HasChangesMappingOrtsTypen = False Then Return

		SQL = Me.Mapping_Ortstypen_INSQL

		If SQL.Trim = "" Then
			' Alle Ortstypen löschen
			_App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieOrtstypen WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
		Else
			' Alle anderen Ortstypen löschen
			_App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblGeometrieOrtstypen WHERE GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND NOT ID_Ortstyp IN (" & SQL & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

		End If

		' These rows only hold the key pair, so existing types need no update and only missing
		' ones are inserted.
		For Each z As Integer In _Mapping_Ortstypen
			If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "GUID_Ort" & "=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Ortstyp" & "=" & z, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
				' Datensatz nicht vorhanden -> Einfügen
				_App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblGeometrieOrtstypen (GUID_Ort,ID_Ortstyp) VALUES (" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & "," & z & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
			End If
		Next

		_HasChangesMappingOrtsTypen = False
	End Sub

	''' <summary>
	''' Füllt Raster, LAEARaster sowie die Zellcodes auf Grundlage der Koordinaten des Objektes
	''' </summary>
	Private Sub UpdateRasterValues()
	Dim NewRaster As String
	Dim ToleranzRasterStellen As Integer
	Dim lngTK25Quadrant As Integer
	Dim NewRasterLAEAWert As String
	Dim blnRecalculateRasterValue As Boolean = False

		' A locked site keeps its stored grid values, but it is marked as calculated so that
		' saving does not retry.
		If IsLocked = True Then
			' Werte können nicht berechnet werden
			_IsRasterValuesCalc = True
		Else
			' EPSG 4326 is WGS 84. The shared Fundpunkt object is reused later for the quadrant
			' and raster values, so it must hold this site's point from here on.
			_App.NetObjects.Fundpunkt.SetNewFundpunkt(_xWGS84, _yWGS84, 4326)

			Dim lngNewMTB As Integer = _App.NetObjects.Fundpunkt.TK25Raster
			Dim lngNewLAEACellCode As Integer = _App.NetObjects.Fundpunkt.LAEA10CellCode
			Dim lngNewLAEA1CellCode As Integer = _App.NetObjects.Fundpunkt.LAEA1CellCode

			' Raster/LAEA1Raster
			' Die Prüfung auf "positive" Veränderung der TK25/TK10/TK100 Zellcodes wird nicht mehr verwendet, da dies bei bestimmten Situationen zu falschen
			' Ergebnissen geführt hat (vor allem dann, wenn Fund komplett auf einer TK keinen TK10 umfasst und z.B. von 4334-34-01 nach 4333-34-02 "kippt".
			' Die Prüfung auf positive Veränderung wird zukünftig nur noch bei neu geladenen Funden durchgeführt (siehe clsOrt (Touple))
			'
			' Sollte sich zeigen, dass es Probleme gibt, wenn der Fund nach Toleranzänderung einen neuen MTB 25 einnimmt, kann der folgende
			' Code soweit angepasst werden, dass nur noch eine "negative" Veränderung eine Toleranzänderung unterbindet
			' (D.h. , die vorhandene TK 25 "1234" bleibt trotz Toleranzänderung von 1x1 auf 2x2 ff. bestehen, obwohl der durch 4 geteilte zusammengesetzte Wert 1200 ist und nicht der offiziellen 1234)
			'
			' Ein vorhandener LAEACellCode kann sowohl gekürzt werden, als auch durch Toleranzänderungen erweitert werden.

			If _MTB.HasValue = False Then
				_MTB = lngNewMTB
				_HasChanges = True
				_HasChangesForDaten = True
			Else
				' A recomputed cell code always replaces the stored one.
				If lngNewMTB <> _MTB Then
					_MTB = lngNewMTB
					_HasChanges = True
					_HasChangesForDaten = True
				End If
			End If

			If _LAEACellCode.HasValue = False Then
				_LAEACellCode = lngNewLAEACellCode
				_HasChanges = True
				_HasChangesForDaten = True
			Else
				If lngNewLAEACellCode <> _LAEACellCode Then
					_LAEACellCode = lngNewLAEACellCode
					_HasChanges = True
					_HasChangesForDaten = True
				End If
			End If

			If _LAEA1CellCode.HasValue = False Then
				_LAEA1CellCode = lngNewLAEA1CellCode
				_HasChanges = True
				_HasChangesForDaten = True
			Else
				If lngNewLAEA1CellCode <> _LAEA1CellCode Then
					_LAEA1CellCode = lngNewLAEA1CellCode
					_HasChanges = True
					_HasChangesForDaten = True
				End If
			End If

			' A missing grid code is treated as 0 so that the checks below only need to test for
			' zero.
			If _MTB.HasValue = False Then _MTB = 0
			If _LAEACellCode.HasValue = False Then _LAEACellCode = 0
			If _LAEA1CellCode.HasValue = False Then _LAEA1CellCode = 0

			' If the point lies outside both the TK25 and LAEA grids, every grid field is cleared
			' and no raster is derived.
			If _MTB = 0 AndAlso _LAEACellCode = 0 Then

				' Alle Werte auf ""
				_MTB = Nothing
				_MTBQ = Nothing
				_Raster = ""
				_LAEACellCode = Nothing
				_LAEA1CellCode = Nothing
				_LAEARaster = ""

				_IsRasterValuesCalc = True
				Return
			End If

			If _MTB = 0 Then
				_MTB = Nothing
				_MTBQ = Nothing
				_Raster = ""
			End If
			If _LAEACellCode = 0 Then
				_LAEACellCode = Nothing
				_LAEARaster = ""
			End If
			If _LAEA1CellCode = 0 Then
				_LAEA1CellCode = Nothing
			End If

			If _Raster.Trim = "0" Then _Raster = ""
			If _LAEARaster.Trim = "0" Then _LAEARaster = ""

			If _Raster.Trim.ToUpper = "NULL" Then _Raster = ""
			If _LAEARaster.Trim.ToUpper = "NULL" Then _LAEARaster = ""

			' The tolerance sets how many raster digits are kept. Raster (MTB) and ungenau use
			' none, and any tolerance not listed (genau bis 500 m) gets 5.
			Select Case _ID_Toleranz
				Case clsEnums.eToleranz.Raster_MTB, clsEnums.eToleranz.ungenau
					ToleranzRasterStellen = 0

				Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau, clsEnums.eToleranz.Raster_Quadrant
					ToleranzRasterStellen = 1

				Case clsEnums.eToleranz.Raster_4tel_Quadrant
					ToleranzRasterStellen = 2

				Case clsEnums.eToleranz.Raster_16tel_Quadrant
					ToleranzRasterStellen = 3

				Case clsEnums.eToleranz.genau_500_bis_1000_m
					ToleranzRasterStellen = 4

				Case Else
					ToleranzRasterStellen = 5
			End Select

			' MTBQ is only maintained while an MTB exists.
			If _MTB.HasValue = True Then
				' Quadrant 0 means no quadrant, and it clears an existing MTBQ below.
				If _ID_Toleranz = clsEnums.eToleranz.Raster_MTB OrElse _ID_Toleranz = clsEnums.eToleranz.ungenau Then
					lngTK25Quadrant = 0
				Else
					' Sollte ein Fundpunkt bei 1000m-Toleranz z.B. die MTB 4730 aber den Quadranten 3 haben
					' wird der Wert genommen
					lngTK25Quadrant = _App.NetObjects.Fundpunkt.TK25Quadrant
				End If

				If _MTBQ.HasValue = False Then
					If lngTK25Quadrant > 0 Then
						_MTBQ = lngTK25Quadrant
						_HasChanges = True
						_HasChangesForDaten = True
					End If
				Else
					If lngTK25Quadrant > 0 Then
						If lngTK25Quadrant <> _MTBQ.Value Then
							_MTBQ = lngTK25Quadrant
							_HasChanges = True
							_HasChangesForDaten = True
						End If
					Else
						_MTBQ = Nothing
						_HasChanges = True
						_HasChangesForDaten = True
					End If
				End If
			End If

			' A raster shorter than the tolerance needs is rebuilt. For 2000 m, a one-digit raster
			' "3" is rebuilt to two digits.
			If _Raster.Length < ToleranzRasterStellen Then blnRecalculateRasterValue = True

			' Check ob Korrektes Raster eingetragen ist
			If blnRecalculateRasterValue = False Then
				' Es sollen auch nur ganze stellen abgefragt werden, Fall: 9/15 Toleranz keine Kommastellen akzeptiert, Bsp. 4820.5
				If _Raster.Trim = "0" OrElse _Raster.Trim = "" OrElse NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_Raster) = False Then
					' Raster leer oder ohne TK-Nummer -> Neu
					blnRecalculateRasterValue = True
				End If
			End If

			' Check ob 1. Stelle mit MTBQ übereinstimmt
			If blnRecalculateRasterValue = False Then
				If _Raster.Length > 0 AndAlso _MTBQ.HasValue = True Then
					' The raster's first digit must match the TK25 quadrant; for example, raster
					' "24" with MTBQ 3 forces a recalculation. The numeric check above guarantees
					' that the first character is a digit.
					If CInt(_Raster.Substring(0, 1)) <> CDbl(_MTBQ.Value.ToString) Then
						'MTBQ nicht mehr gleich TK-Quadrant ->neu berechnen
						blnRecalculateRasterValue = True
					End If
				End If
			End If

			If blnRecalculateRasterValue = False Then
				If _LAEARaster.Length < ToleranzRasterStellen Then blnRecalculateRasterValue = True
			End If

			If blnRecalculateRasterValue = False Then
				If _LAEARaster.Trim = "0" OrElse _LAEARaster.Trim = "" OrElse NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_LAEARaster) = False Then
					' Raster leer oder ohne TK-Nummer -> Neu
					blnRecalculateRasterValue = True
				End If
			End If

			' TK and LAEA rasters are rebuilt together even if only one of them failed a check. A
			' missing TK25 or LAEA cell code leaves that raster as it is.
			If blnRecalculateRasterValue = True Then
				' TK-Rasters neu berechnen, da Raster so nicht richtig
				If _MTB.HasValue = True Then
					' Raster bei MTB/ungenau leeren, sonst neu berechnen
					Select Case _ID_Toleranz
						' Raster (MTB) and ungenau finds carry no raster.
						Case clsEnums.eToleranz.Raster_MTB, clsEnums.eToleranz.ungenau
							NewRaster = ""
						Case Else
							NewRaster = _App.NetObjects.Fundpunkt(ToleranzRasterStellen)
					End Select

					If _Raster.Trim <> NewRaster.Trim Then
						_HasChanges = True
						_HasChangesForDaten = True
						_Raster = NewRaster
					End If
				End If

				If _LAEACellCode.HasValue = True Then
					' Raster bei MTB/ungenau leeren, sonst neu berechnen
					Select Case _ID_Toleranz
						Case clsEnums.eToleranz.Raster_MTB, clsEnums.eToleranz.ungenau
							NewRasterLAEAWert = ""
						Case Else
							NewRasterLAEAWert = _App.NetObjects.Fundpunkt.LAEA10RasterValue(ToleranzRasterStellen)
					End Select

					If _LAEARaster <> NewRasterLAEAWert Then
						_HasChanges = True
						_HasChangesForDaten = True
						_LAEARaster = NewRasterLAEAWert
					End If
				End If
			End If
			_IsRasterValuesCalc = True
		End If
	End Sub

	''' <summary>
	''' Leert Inhalt der Klasse
	''' </summary>
	''' <remarks>Dient als Vorbereitung, bevor die konkreten Daten über ein Reload gefüllt werden.</remarks>
	Private Sub ClearData()
		' Daten initialisieren
		_Ortsbezeichnung = ""
		_AllChildOrte = ""
		_ChildOrte = ""
		_Nummer = ""
		_Geometry = Nothing
		_KastenNummer = 0
		_xWGS84 = 0
		_yWGS84 = 0
		_xMaxBBox = 0
		_xMinBBox = 0
		_yMaxBBox = 0
		_yMinBBox = 0
		_MTB = Nothing
		_MTBQ = Nothing
		' "-" is not numeric, so if a reload leaves it in place, the next raster calculation is
		' forced to rebuild.
		_Raster = "-" 'Muss anders sein, um Codierungsfehler zu verhindern.
		_LAEACellCode = Nothing
		_LAEA1CellCode = Nothing
		_LAEARaster = "-" 'Muss anders sein, um Codierungsfehler zu verhindern.
		_Hoehe = 0
		_Biotop = ""
		_Region = ""
		_Gewaesser = ""
		_GUID_Betreuer = ""
		_GUID_Bearbeiter = ""
		_GUID_Paechter = ""
		_GUID_Eigentuemer = ""
		_GUID_User = ""
		_GUID_Creator = ""
		_GUID_Parent = ""
		_GUID_Ort_Copy = ""
		_GUID_Ort_Original = ""
		_GUID_Import = ""
		_GUID_Replace = ""
		_Code_EU = ""
		_Euring = ""
		_Flag_Group = False
		_Flag_Deleted = False
		_ID_Owner = 0
		_ID_Kastentyp = 0
		_ID_Landschaftstyp = 0
		_ID_Gewaessertyp = 0
		_ID_Naturraum = 0
		_ID_Einzugsgebiet = 0
		_ID_Status = 0
		_ID_Toleranz = 0
		_ID_Qualitaet = 0
		_ID_Verwendung = 0
		_ID_LageFFHGebiet = 0
		_ID_Ort_FFH_BfN = ""
		_ID_Ort_FFH_Land = ""
		_ID_Art_FFH_BfN = 0
		_ID_LRT_FFH_BfN = 0
		_Gueltig_Ab = Nothing
		_Gueltig_Bis = Nothing
		_Bemerkung = ""
		_Flag_Visible = True
		_Flag_Intern = False
		_RefID = ""
		_Area = 0
		_Length = 0
		_Perimeter = 0
		_Width = 0
		_Height = 0
		_Mapping_Ortstypen = Nothing
		_Childs = Nothing
		_Parents = Nothing
		_Mapping_Regionen = Nothing
		_Synonyme = ""
		_Flag_FFHZeitraum_3 = True
		_Flag_FFHZeitraum_4 = True
		_Flag_FFHZeitraum_5 = True
		_Flag_FFHZeitraum_6 = True
		_Flag_FFHZeitraum_7 = True
		_HasChanges = False
		_HasChangesGeometry = False
		_HasChangesForDaten = False
		_HasChangesMappingOrtsTypen = False
		_HasChangesMappingRegionen = False
		_HasChangesUserRefData = False
		' False makes the next save recompute MTB, quadrant and rasters from the coordinates.
		_IsRasterValuesCalc = False
		_Flag_Service = False
		_Date_Changed = Date.MinValue
		_Date_Create = Date.MinValue
		_Date_Insert = Nothing
		_Date_Service_Download = Date.MinValue
		_Date_Service_Upload = Date.MinValue

		_ChildData_DataTable = Nothing
		_ChildData_IncludeDisabled = False
		_ChildData_WhereClause = ""

		_ChildsIncludeDisabled = False
		_ChildOrte = ""
		_AllChildOrte = ""
	End Sub

	''' <summary>Setzt eine neue Koordinate (WGS 84) für den Ort und berechnet alle Folgewerte neu.</summary>
	''' <param name="NewXWGS84">Neuer X-Wert für den Ort (WGS 84)</param>
	''' <param name="NewYWGS84">Neuer Y-Wert für den Ort (WGS 84)</param>
	''' <param name="NewToleranz">Neue Toleranz (falls diese geändert werden soll)</param>
	Public Sub SetNewOrtWGS84(ByVal NewXWGS84 As Double, ByVal NewYWGS84 As Double, Optional ByVal NewToleranz As clsEnums.eToleranz? = Nothing)
	' Converting to Integer? keeps Nothing when no new tolerance is given.
	Dim Toleranz As Integer? = NewToleranz
		' Coordinates are compared to 7 decimal places (about 1 cm), so 10.12345674 and
		' 10.12345671 count as equal. If NewToleranz is Nothing, the tolerance comparison yields
		' Nothing, and only a coordinate difference can trigger the update.
		If Math.Round(NewXWGS84, 7) <> Math.Round(_xWGS84, 7) Or Math.Round(NewYWGS84, 7) <> Math.Round(_yWGS84, 7) Or Toleranz <> _ID_Toleranz Then
			' Neue WGS 84-Koordinate checken und an Fundpunkt übergeben
			_App.NetObjects.Fundpunkt.SetNewFundpunkt(NewXWGS84, NewYWGS84, 4326)

			If _App.NetObjects.Fundpunkt.HasCoordinates = True Then
				' Neue Daten

				_xWGS84 = _App.NetObjects.Fundpunkt.X
				_yWGS84 = _App.NetObjects.Fundpunkt.Y

				' The tolerance comes from the Fundpunkt first and is then overridden by an
				' explicit NewToleranz.
				_ID_Toleranz = _App.NetObjects.Fundpunkt.Toleranz

				If NewToleranz.HasValue = True Then
					_ID_Toleranz = NewToleranz
				End If

				' The old elevation belonged to the previous point, so it is reset.
				_Hoehe = 0

				' An existing geometry is kept here, unlike in SetNewOrt, which always replaces it
				' with a point.
				If _Geometry Is Nothing Then
					_Geometry = _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
				End If

				_HasChangesGeometry = True
				_HasChanges = True
				' Grid values are recomputed lazily, on the next save.
				_IsRasterValuesCalc = False

				UpdateBBox()
			End If
		End If
	End Sub

	''' <summary>Setzt eine neue Koordinate für den Ort und berechnet alle Folgewerte neu.</summary>
	''' <param name="NewX">Neuer X-Wert für den Ort</param>
	''' <param name="NewY">Neuer Y-Wert für den Ort.</param>
	''' <param name="EPSG">EPSG-Code, in dem die Werte vorliegen (WGS 84 = 4326).</param>
	''' <param name="NewToleranz">Neue Toleranz (falls diese geändert werden soll)</param>
	''' <returns>True, wenn die Werte in WGS 84 umrechenbar sind (Grenze EU); False, wenn sie nicht konvertiert werden können.</returns>
	Public Function SetNewOrt(ByVal NewX As Double, ByVal NewY As Double, ByVal EPSG As Integer, Optional ByVal NewToleranz As clsEnums.eToleranz? = Nothing) As Boolean
		' There is no change check: the point is always converted and applied.
		_App.NetObjects.Fundpunkt.SetNewFundpunkt(NewX, NewY, EPSG)

		' If the coordinates cannot be converted, all fields stay unchanged and False is returned.
		If _App.NetObjects.Fundpunkt.HasCoordinates = True Then
			' Neue Daten

			_xWGS84 = _App.NetObjects.Fundpunkt.X
			_yWGS84 = _App.NetObjects.Fundpunkt.Y

			_ID_Toleranz = _App.NetObjects.Fundpunkt.Toleranz

			If NewToleranz.HasValue = True Then
				_ID_Toleranz = NewToleranz
			End If

			_Hoehe = 0

			_Geometry = _App.NetObjects.CreatePoint(_xWGS84, _yWGS84)
			_HasChangesGeometry = True
			_HasChanges = True
			_IsRasterValuesCalc = False

			UpdateBBox()

			Return True
		Else
			Return False
		End If
	End Function

#End Region

End Class
