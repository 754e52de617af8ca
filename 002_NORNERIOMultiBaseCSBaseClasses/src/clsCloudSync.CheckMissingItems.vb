' Downloads reference rows that local records point to but that the local database does not yet
' hold, as the download part of a cloud sync. CheckForMissingItems queries each referencing table
' for distinct GUIDs on rows with Flag_Service set whose target row is absent. It hands each
' non-empty result to LoadMissingItems, together with the matching entry of _CloudTables and a
' "table.column" label. tblGeometrie is handled first, then its missing parents in repeated
' rounds, then tblAtlas, tblBeobachter, tblHerkunft, tblSammlung, tblDatenbankherkunft, tblImporte
' and tblRegionen, and finally region parents in repeated rounds. All queries share the OLEDB
' connection and transaction of _App.Database and use _CommandTimeOut. The Oracle, SQL Server,
' Npgsql and clsGlobalFunctions imports are compiled only when BRD is not "1".
#If BRD <> "1" Then
Imports Oracle.ManagedDataAccess.Client
Imports System.Data.SqlClient
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports Npgsql
#End If
Imports MySql.Data.MySqlClient
Imports NORNERIO.Standard.BaseClasses.clsResources
Imports NORNERIO.Standard.Components.clsDBFunctions
Imports System.Drawing
Imports NORNERIO.Standard.Components.clsDBFunctions.enuDatum_Ausprägung
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports NORNERIO.Standard.BaseClasses.clsDatei
Imports NORNERIO.Standard.Components.ResourceFunctions

Partial Public Class clsCloudSync
	Implements IDisposable

#Region "Private Felder"

#End Region

#Region "Private Methoden"
	''' <summary>
	''' Every step re-queries the local tables, so the order of steps matters. The parent loop and
	''' the tblBeobachter lookups on tblGeometrie columns run after the tblGeometrie steps, so they
	''' read tblGeometrie as those steps left it.
	''' </summary>
	Private Sub CheckForMissingItems()
		' Reused for every query. Each result is read through Tables(0) only, after a check that
		' it is not Nothing.
		Dim dtsMain As DataSet
		' Holds the normalised parent GUIDs that the place-parent loop has already requested,
		' across all its rounds. Each non-blank parent is therefore passed on in at most one
		' round, and a round that finds only repeats ends the loop.
		Dim lstGUIDsWithServiceflagCheckedOrte As New List(Of String)
		' Kept apart from the place list so that the region-parent loop tracks its own GUIDs and
		' ends on its own.
		Dim lstGUIDsWithServiceflagCheckedRegionen As New List(Of String)
		Dim strGUID As String
		Dim intProgress As Integer = 0

		Try
			' In OnlyUpload mode nothing is downloaded, and the method returns before anything is
			' logged.
			If _CloudModus = eCloudModus.OnlyUpload Then Exit Sub
			' A stop requested before the pass calls SyncStop and returns. The flag is not checked
			' again between the later steps.
			If _IsStopped Then
				SyncStop()
				Exit Sub
			End If

			' Every query below runs on this connection, so it is opened here, but only when it is
			' not already open.
			If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

			LogActionIntern("Starte Download (Fehlende Daten)")

			'Alle fehlenden Orte in tblGeometrie einfügen
			intProgress += 1
			' Collects GUID_Ort values of flagged tblDaten rows that have no tblGeometrie row.
			' FormatBoolean renders the true literal for this connection. When the result is
			' Nothing or has no rows, the load is skipped.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				' The third argument names the source as "table.column" text. The target cloud
				' table is chosen from _CloudTables by enum value.
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblDaten.GUID_Ort")
			End If

			'Fehlende Orte anlegen
			intProgress += 1
			' The same query runs again after the download. Only GUIDs that are still absent from
			' tblGeometrie after LoadMissingItems reach CreateMissingOrte.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				CreateMissingOrte(dtsMain)
			End If

			intProgress += 1
			' tblFFHBewertung, tblFFHLRTBewertung, tblAufnahme and tblHerkunft are each checked
			' the same way against tblGeometrie, each with its own label.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblFFHBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblFFHBewertung.GUID_Ort")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblFFHLRTBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblFFHLRTBewertung.GUID_Ort")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblAufnahme WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblAufnahme.GUID_Ort")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblHerkunft WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblHerkunft.GUID_Ort")
			End If

			intProgress += 1
			' No Flag_Service filter applies here, so every place referenced by
			' tblGeometrieRegionMapping that is missing from tblGeometrie is requested.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblGeometrieRegionMapping WHERE NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblGeometrieRegionMapping.GUID_Ort")
			End If

			intProgress += 1
			' Flagged tblTrash rows are checked against tblGeometrie like the other tables.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblTrash.GUID_Ort")
			End If

			'Fehlende Orte anlegen
			intProgress += 1
			' Repeats the tblTrash query after the download, so that only GUIDs still missing are
			' handed to CreateMissingOrte, in the same way as for tblDaten.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				CreateMissingOrte(dtsMain)
			End If


			'Alle fehlenden Orte in tblGeometrie einfügen (mehrere Runs, bis alle Eltern-Orte geladen sind)
			intProgress += 1
			' Each round asks for the GUID_Parent values of flagged tblGeometrie rows whose parent
			' is absent. A newly loaded row can point to a parent that is missing too, so the
			' rounds repeat until no new GUID turns up.
			Do
				' One fixed GUID, rendered by FormatGUID for this connection, is excluded as a
				' parent, so it is never requested.
				dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Parent AS GUID_Ort FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Parent IN (SELECT GUID_Ort FROM tblGeometrie) AND NOT GUID_Parent=" & FormatGUID("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

				' An empty or Nothing result means every referenced parent is present, so the loop
				' ends.
				If dtsMain Is Nothing Then Exit Do
				If dtsMain.Tables(0).Rows.Count = 0 Then Exit Do

				' The loop walks backwards because RemoveAt shifts the indexes of all later rows.
				For r = dtsMain.Tables(0).Rows.Count - 1 To 0 Step -1
					strGUID = NZ(dtsMain.Tables(0).Rows(r)("GUID_Ort"), "").ToString()
					' Blank GUIDs are neither recorded nor removed by this check.
					If strGUID.Trim = "" Then Continue For
					' GUIDs are normalised first, so that the same GUID written in another format
					' still matches in Contains.
					strGUID = FormatGUID_Std(strGUID)

					' Example: round 1 returns A and B, and both are recorded and requested. If B
					' stays missing and the loaded A points to a missing parent C, round 2 returns
					' B and C. B is dropped here and only C is loaded. Round 3 returns only B,
					' which is dropped, and the table is left empty.
					If lstGUIDsWithServiceflagCheckedOrte.Contains(strGUID) Then
						dtsMain.Tables(0).Rows.RemoveAt(r)
					Else
						lstGUIDsWithServiceflagCheckedOrte.Add(strGUID)
					End If
				Next

				' Ends the loop when every missing parent has already been requested once, for
				' instance because the cloud could not supply it. Without this exit the same GUIDs
				' would be requested forever.
				If dtsMain.Tables(0).Rows.Count = 0 Then Exit Do ' No More Data to load

				' Only GUIDs seen for the first time are passed on.
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblGeometrie), "tblGeometrie.GUID_Parent")
			Loop

			intProgress += 1
			' Atlas references from tblDaten, and below from tblTrash, are checked against
			' tblAtlas.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Atlas AS GUID_Atlas FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Atlas IN (SELECT GUID_Atlas FROM tblAtlas)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblAtlas), "tblDaten.GUID_Atlas")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Atlas AS GUID_Atlas FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Atlas IN (SELECT GUID_Atlas FROM tblAtlas)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblAtlas), "tblTrash.GUID_Atlas")
			End If

			intProgress += 1
			' Observer references from tblDaten, tblAufnahme, tblFFHBewertung, tblFFHLRTBewertung
			' and tblTrash are checked against tblBeobachter.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblDaten.GUID_Beobachter")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblAufnahme WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblAufnahme.GUID_Beobachter")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblFFHBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblFFHBewertung.GUID_Beobachter")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblFFHLRTBewertung WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblFFHLRTBewertung.GUID_Beobachter")
			End If

			intProgress += 1
			' GUID_Betreuer, GUID_Paechter, GUID_Bearbeiter and GUID_Eigentuemer on tblGeometrie
			' are all aliased as GUID_Beobachter. LoadMissingItems therefore always gets a column
			' named like the tblBeobachter key.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Betreuer AS GUID_Beobachter FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Betreuer IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblGeometrie.GUID_Beobachter")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Paechter AS GUID_Beobachter FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Paechter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblGeometrie.GUID_Paechter")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Bearbeiter AS GUID_Beobachter FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Bearbeiter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblGeometrie.GUID_Bearbeiter")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Eigentuemer AS GUID_Beobachter FROM tblGeometrie WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Eigentuemer IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblGeometrie.GUID_Eigentuemer")
			End If

			intProgress += 1
			' tblTrash observer references are checked last in this group.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblBeobachter), "tblTrash.GUID_Beobachter")
			End If

			intProgress += 1
			' Origin references from tblDaten and tblTrash are checked against tblHerkunft.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Herkunft AS GUID_Herkunft FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Herkunft IN (SELECT GUID_Herkunft FROM tblHerkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblHerkunft), "tblDaten.GUID_Herkunft")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Herkunft AS GUID_Herkunft FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Herkunft IN (SELECT GUID_Herkunft FROM tblHerkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblHerkunft), "tblTrash.GUID_Herkunft")
			End If

			intProgress += 1
			' Collection references from tblDaten and tblTrash are checked against tblSammlung.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Sammlung AS GUID_Sammlung FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Sammlung IN (SELECT GUID_Sammlung FROM tblSammlung)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblSammlung), "tblDaten.GUID_Sammlung")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Sammlung AS GUID_Sammlung FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Sammlung IN (SELECT GUID_Sammlung FROM tblSammlung)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblSammlung), "tblTrash.GUID_Sammlung")
			End If

			intProgress += 1
			' GUID_Datenbankherkunft references from tblDaten and tblTrash are checked against
			' tblDatenbankherkunft.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Datenbankherkunft AS GUID_Datenbankherkunft FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Datenbankherkunft IN (SELECT GUID_Datenbankherkunft FROM tblDatenbankherkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblDatenbankherkunft), "tblDaten.GUID_Datenbankherkunft")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Datenbankherkunft AS GUID_Datenbankherkunft FROM tblTrash WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Datenbankherkunft IN (SELECT GUID_Datenbankherkunft FROM tblDatenbankherkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblDatenbankherkunft), "tblTrash.GUID_Datenbankherkunft")
			End If

			intProgress += 1
			' Import references from tblDaten and tblAufnahme are checked against tblImporte,
			' whose key is also GUID_Import.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Import AS GUID_Import FROM tblDaten WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Import IN (SELECT GUID_Import FROM tblImporte)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblImporte), "tblDaten.GUID_Import")
			End If

			intProgress += 1
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Import AS GUID_Import FROM tblAufnahme WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Import IN (SELECT GUID_Import FROM tblImporte)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblImporte), "tblAufnahme.GUID_Import")
			End If

			intProgress += 1
			' Regions referenced by tblGeometrieRegionMapping are requested without a Flag_Service
			' filter. This runs before the region-parent loop, so the parents of these regions are
			' picked up there.
			dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Region AS GUID_Region FROM tblGeometrieRegionMapping WHERE NOT GUID_Region IN (SELECT GUID_Region FROM tblRegionen)", _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
			If dtsMain IsNot Nothing AndAlso dtsMain.Tables(0).Rows.Count > 0 Then
				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblRegionen), "tblGeometrieRegionMapping.GUID_Region")
			End If

			'Alle fehlenden Regionen in tblRegionen einfügen (mehrere Runs, bis alle Eltern-Regionen geladen sind)
			intProgress += 1
			' Works like the place-parent loop, but uses its own list and its own excluded fixed
			' GUID. Parents of flagged tblRegionen rows are requested round by round until a round
			' brings nothing new.
			Do
				dtsMain = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Parent AS GUID_Region FROM tblRegionen WHERE Flag_Service=" & clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND NOT GUID_Parent IN (SELECT GUID_Region FROM tblRegionen) AND NOT GUID_Parent=" & FormatGUID("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

				If dtsMain Is Nothing Then Exit Do
				If dtsMain.Tables(0).Rows.Count = 0 Then Exit Do

				For r = dtsMain.Tables(0).Rows.Count - 1 To 0 Step -1
					' The column is read as GUID_Region because the query aliases GUID_Parent to
					' that name.
					strGUID = NZ(dtsMain.Tables(0).Rows(r)("GUID_Region"), "").ToString()
					If strGUID.Trim = "" Then Continue For
					strGUID = FormatGUID_Std(strGUID)

					' A region GUID requested in an earlier round is dropped, so that a parent the
					' cloud cannot supply ends the loop instead of being requested again.
					If lstGUIDsWithServiceflagCheckedRegionen.Contains(strGUID) Then
						dtsMain.Tables(0).Rows.RemoveAt(r)
					Else
						lstGUIDsWithServiceflagCheckedRegionen.Add(strGUID)
					End If
				Next

				' Ends the loop once only repeats or no rows remain.
				If dtsMain.Tables(0).Rows.Count = 0 Then Exit Do ' No More Data to load

				LoadMissingItems(dtsMain, _CloudTables.Item(clsCloudTables.eCloudTables.tblRegionen), "tblRegionen.GUID_Parent")
			Loop


			' Logged only when every step completed without an exception.
			LogActionIntern("Download fertiggestellt (Fehlende Daten)")

		Catch ex As Exception
			' Any exception ends the whole pass, so later steps do not run and the completion line
			' is not logged. Only the message is logged, under the method name, and nothing is
			' rethrown to the caller.
			LogError(ex.Message, "CheckForMissingItems", 0, "")
		End Try
	End Sub

#End Region


End Class
