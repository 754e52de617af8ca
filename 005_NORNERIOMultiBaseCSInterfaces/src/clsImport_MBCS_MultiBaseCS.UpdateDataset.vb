Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions

Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Update"

	Private Function UpdateDataset(oTable As eTables, oDataset_Source As DataSet, oDataset_Target As DataSet, Optional InsertMissingRows As Boolean = False, Optional DeleteAdditionalRows As Boolean = True) As Boolean
		Dim sb As New StringBuilder
		Dim s_GUID As String = ""
		Dim s_Caption As String = ""
		Dim rowTarget As DataRow = Nothing

		Try
			If oDataset_Source Is Nothing Then Return True
			If oDataset_Source.Tables.Count = 0 Then Return True

			Dim del_Table As clsTable = Nothing
			Dim del_SQL = ""

			Dim lb_DateChanged_Source As System.Nullable(Of DateTime)
			Dim lb_DateChanged_Target As System.Nullable(Of DateTime)

			Dim lb_EqualToInsert As Boolean
			Dim lb_EqualToUpdate As Boolean

			Dim lb_Changed As Boolean

			Dim lst_DeleteKeys As New List(Of String)
			Dim lst_DeleteKeys_Compare As New List(Of String)

			Dim lb_SkipInsert As Boolean

			Dim ls_GUID_Ort As String
			Dim ls_GUID_Bewertung As String

			Dim ls_ExcludeFields As List(Of String)

			Dim del_Array As String
			Dim del_GUID As String
			Dim del_GUID_Ort_IDOrtstyp As String
			Dim del_GUID_Bewertung_IDLRTArt As String

			Dim lst_ChangedDataRowItems As List(Of clsDataRowChangeItem) = Nothing
			Dim dataRowChangeItem As clsDataRowChangeItem

			Dim tbInsert As DataTable = Nothing

			ls_ExcludeFields = Functions.GetExcludeFieldsEqual(oTable)

			If Properties.NoChangedGUIDHerkunft = True Then
				' GLOBALID wurde beim Ersetz gelöscht, kann also im Namen nicht überprüft werden
				If oTable = eTables.tblFFHLRTBewertung Then ls_ExcludeFields.Add("GUID_Herkunft".ToLower)
			End If

			If DeleteAdditionalRows Then
				Select Case oTable

					Case eTables.tblGeometrie

						For Each drTarget As DataRow In oDataset_Target.Tables(0).Rows
							s_GUID = FormatGUID(NZ(drTarget("GUID_Ort"), "").ToString(), Application.Database.OLEDBConnection, ",", True)
							If s_GUID.Trim = "" Then Continue For
							Dim id_Ortstyp As Integer = NZ(drTarget("ID_Ortstyp"), 0).ToString
							If lst_DeleteKeys_Compare.Contains(s_GUID & "|" & id_Ortstyp) = False Then _
								lst_DeleteKeys_Compare.Add(s_GUID & "|" & id_Ortstyp)
						Next

						For Each drSource As DataRow In oDataset_Source.Tables(0).Rows
							s_GUID = FormatGUID(NZ(drSource("GUID_Ort"), "").ToString(), Application.Database.OLEDBConnection, ",", True)
							If s_GUID.Trim = "" Then Continue For
							Dim id_Ortstyp As Integer = NZ(drSource("ID_Ortstyp"), 0).ToString
							If lst_DeleteKeys_Compare.Contains(s_GUID & "|" & id_Ortstyp) = True Then _
								lst_DeleteKeys_Compare.Remove(s_GUID & "|" & id_Ortstyp)
						Next

						For Each del_Array In lst_DeleteKeys_Compare
							lst_DeleteKeys.Add(del_Array)
						Next

					Case eTables.tblFFHLRTBewertungArten

						For Each drTarget As DataRow In oDataset_Target.Tables(0).Rows
							s_GUID = FormatGUID(NZ(drTarget("GUID_Bewertung"), "").ToString(), Application.Database.OLEDBConnection, ",", True)
							If s_GUID.Trim = "" Then Continue For
							Dim id_LRTArt As Integer = NZ(drTarget("ID_LRTArt"), 0).ToString
							If lst_DeleteKeys_Compare.Contains(s_GUID & "|" & id_LRTArt) = False Then _
								lst_DeleteKeys_Compare.Add(s_GUID & "|" & id_LRTArt)
						Next

						For Each drSource As DataRow In oDataset_Source.Tables(0).Rows
							s_GUID = FormatGUID(NZ(drSource("GUID_Bewertung"), "").ToString(), Application.Database.OLEDBConnection, ",", True)
							If s_GUID.Trim = "" Then Continue For
							Dim id_LRTArt As Integer = NZ(drSource("ID_LRTArt"), 0).ToString
							If lst_DeleteKeys_Compare.Contains(s_GUID & "|" & id_LRTArt) = True Then _
								lst_DeleteKeys_Compare.Remove(s_GUID & "|" & id_LRTArt)
						Next

						For Each del_Array In lst_DeleteKeys_Compare
							lst_DeleteKeys.Add(del_Array)
						Next

					' set aside: eTables declares no tblAP_Methoden_Referenzen (table of another product): Case eTables.tblAP_Methoden_Referenzen

					' set aside: eTables declares none of these tables (tables of another product): Case eTables.tblAnsprache_Sub_Daten,
							 ' eTables.tblAnsprache_TWW_Daten,
							 ' eTables.tblChemie_Daten,
							 ' eTables.tblTWW_Daten,
							 ' eTables.tblEFoto_Daten,
							 ' eTables.tblKartierung_Daten,
							 ' eTables.tblHabitate_Daten,
							 ' eTables.tblKV_Daten,
							 ' eTables.tblPhotoInfo_Daten,
							 ' eTables.tblWasser_Daten,
							 ' eTables.tblVektoren,
							 ' eTables.tblVegetationsaufnahme_Daten,
							 ' eTables.tblBiotopKartierung_Daten,
							 ' eTables.tblFloraKartierung_Daten,
							 ' eTables.tblFaunaKartierung_Daten,
							 ' eTables.tblStrukturen_Daten,
							 ' eTables.tblTaxonomie_Daten,
							 ' eTables.tblImportLookup


						' For Each drTarget As DataRow In oDataset_Target.Tables(0).Rows
							' Dim fieldtype As String
							' fieldtype = Me(oTable).KeyFieldDataType.Name.Trim.ToLower

							' If fieldtype = "GUID".ToLower Then
								' s_GUID = FormatGUID(NZ(drTarget(Me(oTable).GUIDFieldName), "").ToString(), Application.Database.OLEDBConnection, ",", True)
								' If s_GUID.Trim = "" Then Continue For

							' ElseIf fieldtype = "Int".ToLower OrElse
										 ' fieldtype = "Int32".ToLower OrElse
										 ' fieldtype = "Int64".ToLower OrElse
										 ' fieldtype = "Byte".Trim.ToLower Then
								' s_GUID = NZ(drTarget(Me(oTable).KeyFieldName), "").ToString()
								' If s_GUID.Trim = "" Then Continue For

							' End If

							' If lst_DeleteKeys_Compare.Contains(s_GUID) = False Then _
								' lst_DeleteKeys_Compare.Add(s_GUID)
						' Next

						' For Each drSource As DataRow In oDataset_Source.Tables(0).Rows
							' Dim fieldtype As String
							' fieldtype = Me(oTable).KeyFieldDataType.Name.Trim.ToLower

							' If fieldtype = "GUID".ToLower Then
								' s_GUID = FormatGUID(NZ(drSource(Me(oTable).GUIDFieldName), "").ToString(), Application.Database.OLEDBConnection, ",", True)
								' If s_GUID.Trim = "" Then Continue For

							' ElseIf fieldtype = "Int".ToLower OrElse
										 ' fieldtype = "Int32".ToLower OrElse
										 ' fieldtype = "Int64".ToLower OrElse
										 ' fieldtype = "Byte".Trim.ToLower Then
								' s_GUID = NZ(drSource(Me(oTable).KeyFieldName), "").ToString()
								' If s_GUID.Trim = "" Then Continue For

							' End If

							' If lst_DeleteKeys_Compare.Contains(s_GUID) = True Then _
								' lst_DeleteKeys_Compare.Remove(s_GUID)
						' Next

						' For Each del_GUID In lst_DeleteKeys_Compare
							' lst_DeleteKeys.Add(del_GUID)
						' Next

				End Select
			End If

			Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)


			Select Case oTable
				Case eTables.tblGeometrie
					' Hierbei werden Datasets nachbereitet oder mit Modifikationen versehen
					' ,oder aus den Daten abgefragt

					For Each drSource As DataRow In oDataset_Source.Tables(0).Rows
						If WorkState = eImportState.CancelQuestioned Then
							WorkState = eImportState.NoImport
							RaiseEvent WorkCanceled()
							Return False
						End If

						ls_GUID_Ort = FormatGUID_Std(NZ(drSource("GUID_Ort").ToString(), ""))

						If oDataset_Target.Tables(0).Select("GUID_Ort='" _
								& FormatGUID_DataTable(ls_GUID_Ort, Application.Database.DBMS) _
								& "' AND ID_Ortstyp=" _
								& NZ(drSource("ID_Ortstyp"), 0).ToString).Length = 0 Then

							' Der Datensatz ist neu. Dieser muss hinzugefügt werden
							If tbInsert Is Nothing Then
								tbInsert = New DataTable
								For Each col As DataColumn In drSource.Table.Columns
									tbInsert.Columns.Add(New DataColumn(col.ColumnName, col.DataType, col.Expression))
								Next
							End If
							tbInsert.Rows.Add(drSource.ItemArray)
						End If

					Next


				Case eTables.tblFFHLRTBewertungArten
					' Hierbei werden Datasets nachbereitet oder mit Modifikationen versehen
					' ,oder aus den Daten abgefragt

					For Each drSource As DataRow In oDataset_Source.Tables(0).Rows
						If WorkState = eImportState.CancelQuestioned Then
							WorkState = eImportState.NoImport
							RaiseEvent WorkCanceled()
							Return False
						End If

						ls_GUID_Bewertung = FormatGUID_Std(NZ(drSource("GUID_Bewertung").ToString(), ""))

						If oDataset_Target.Tables(0).Select("GUID_Bewertung='" _
								& FormatGUID_DataTable(ls_GUID_Bewertung, Application.Database.DBMS) _
								& "' AND ID_LRTArt=" _
								& NZ(drSource("ID_LRTArt"), 0).ToString).Length = 0 Then

							' Der Datensatz ist neu. Dieser muss hinzugefügt werden
							If tbInsert Is Nothing Then
								tbInsert = New DataTable
								For Each col As DataColumn In drSource.Table.Columns
									tbInsert.Columns.Add(New DataColumn(col.ColumnName, col.DataType, col.Expression))
								Next
							End If
							tbInsert.Rows.Add(drSource.ItemArray)
						End If

					Next


				Case Else
					For Each drSource As DataRow In oDataset_Source.Tables(0).Rows
						If WorkState = eImportState.CancelQuestioned Then
							WorkState = eImportState.NoImport
							RaiseEvent WorkCanceled()
							Return False
						End If

						lb_SkipInsert = False

						Select Case oTable
							' set aside: eTables declares no tblAP_Methoden_Referenzen (table of another product): Case eTables.tblAP_Methoden_Referenzen
								' s_GUID = NZ(drSource("GUID_Literatur"), "").ToString()
								' If s_GUID.Trim = "" Then Continue For

								' Dim sGUIDMatch As String = FormatGUID_Std(s_GUID)
								' sGUIDMatch = "'" & FormatGUID_DataTable(sGUIDMatch, Application.Database.DBMS) & "'"

								' If GUID_Empty(NZ(drSource("GUID_Daten"), "")) Then
									' Dim nIDArt As String = NZ(drSource("ID_Art"), 0).ToString
									' Dim lRows() As DataRow = oDataset_Target.Tables(0).Select("GUID_Literatur=" & sGUIDMatch & " AND ID_Art=" & nIDArt)
									' If lRows.Length = 0 Then Continue For
									' rowTarget = lRows(0)
								' Else
									' Dim sGuidDaten As String = NZ(drSource("GUID_Daten"), "").ToString()
									' sGuidDaten = FormatGUID_Std(sGuidDaten)
									' sGuidDaten = "'" & FormatGUID_DataTable(sGuidDaten, Application.Database.DBMS) & "'"
									' Dim lRows() As DataRow = oDataset_Target.Tables(0).Select("GUID_Literatur=" & sGUIDMatch & " AND GUID_Daten=" & sGuidDaten)
									' If lRows.Length = 0 Then Continue For
									' rowTarget = lRows(0)
								' End If

							Case Else
								Dim fieldtype As String
								fieldtype = Me(oTable).KeyFieldDataType.Name.Trim.ToLower

								If fieldtype = "GUID".ToLower Then
									s_GUID = NZ(drSource(Me(oTable).GUIDFieldName), "").ToString()
									If s_GUID.Trim = "" Then Continue For

									rowTarget = GetFirstDataRow(oDataset_Target, Me(oTable).GUIDFieldName, s_GUID)
									If rowTarget Is Nothing And (Not InsertMissingRows) Then Continue For

								ElseIf fieldtype = "Int".ToLower OrElse
											 fieldtype = "Int32".ToLower OrElse
											 fieldtype = "Int64".ToLower OrElse
											 fieldtype = "Byte".Trim.ToLower Then
									s_GUID = NZ(drSource(Me(oTable).KeyFieldName), "").ToString()
									If s_GUID.Trim = "" Then Continue For

									rowTarget = GetFirstDataRow(oDataset_Target, Me(oTable).KeyFieldName, s_GUID)
									If rowTarget Is Nothing And (Not InsertMissingRows) Then Continue For

								End If

						End Select


						s_Caption = ""
						If Me(oTable).CaptionFieldName.Trim <> "" Then _
							s_Caption = NZ(drSource(Me(oTable).CaptionFieldName), "").ToString()


						If rowTarget Is Nothing Then
							lb_Changed = False

							Select Case oTable
								Case eTables.tblFFHLRTBewertung ' set aside: eTables declares none of the other tables (tables of another product): Case eTables.tblAnsprache_Daten,
											 ' eTables.tblFFHLRTBewertung,
											 ' eTables.tblKartierung_Daten,
											 ' eTables.tblBeobachtungen_Daten,
											 ' eTables.tblFauna_Daten,
											 ' eTables.tblGefaehrdung_Daten,
											 ' eTables.tblMassnahmen_Daten,
											 ' eTables.tblNutzung_Daten,
											 ' eTables.tblBeeintraechtigung_Daten,
											 ' eTables.tblBoden_Daten

									If del_Table Is Nothing Then del_Table = New clsTable(oTable)

									If del_Table.GUIDFieldName.Trim <> "" Then
										del_SQL = "GUID_DR=" & FormatGUID(NZ(drSource(del_Table.GUIDFieldName), "").ToString, Application.Database.DBMS, ",", True)
										If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDeletedRecords", del_SQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
											lb_Changed = True
										End If
									End If

							End Select
							If lb_Changed = False Then
								Dim fieldtype As String
								fieldtype = Me(oTable).KeyFieldDataType.Name.Trim.ToLower

								If fieldtype = "GUID".ToLower Then
									s_GUID = NZ(drSource(Me(oTable).GUIDFieldName), "").ToString()
									If s_GUID.Trim <> "" Then
										If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", Me(oTable).TableName, Me(oTable).GUIDFieldName & "=" & FormatGUID(s_GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then lb_SkipInsert = True
									End If
								ElseIf fieldtype = "Int".ToLower OrElse
									fieldtype = "Int32".ToLower OrElse
									fieldtype = "Int64".ToLower OrElse
									fieldtype = "Byte".Trim.ToLower Then
									s_GUID = NZ(drSource(Me(oTable).KeyFieldName), "").ToString()
									If s_GUID.Trim <> "" Then
										If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", Me(oTable).TableName, Me(oTable).KeyFieldName & "=" & s_GUID, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then lb_SkipInsert = True
									End If
								End If
							End If

						End If

						Functions.ReplaceImportGUIDs(oTable, drSource, _GUIDs_Replace, Properties.NoChangedGUIDHerkunft)

						If Not rowTarget Is Nothing Then
							Select Case oTable
								' set aside: eTables declares none of these tables (tables of another product): Case eTables.tblEFoto_Daten,
											' eTables.tblChemie_Daten,
											' eTables.tblKartierung_Daten,
											' eTables.tblPhotoInfo_Daten,
											' eTables.tblVektoren,
											' eTables.tblVegetationsaufnahme_Daten,
											' eTables.tblBiotopKartierung_Daten,
											' eTables.tblFloraKartierung_Daten,
											' eTables.tblKV_Daten,
											' eTables.tblWasser_Daten,
											' eTables.tblTWW_Daten,
											' eTables.tblImportLookup

									' ' nichts machen

								Case eTables.tblFFHLRTBewertung ' set aside: eTables declares no tblAnsprache_Daten (table of another product): ,
										 ' eTables.tblAnsprache_Daten
									If GUID_Equal(NZ(drSource("GUID_Beobachter"), "").ToString(), "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
										drSource("GUID_Beobachter") = rowTarget("GUID_Beobachter")
									End If
									If GUID_Equal(NZ(drSource("GUID_Bestimmer"), "").ToString(), "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
										drSource("GUID_Bestimmer") = rowTarget("GUID_Bestimmer")
									End If

									If NZ(drSource("Bemerkung").ToString.Trim.ToLower = "[Inhalt beim Export entfernt]".Trim.ToLower, True) Then
										drSource("Bemerkung") = rowTarget("Bemerkung")
									End If

									If GUID_Equal(NZ(drSource("GUID_Ort"), "").ToString(), "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
										drSource("GUID_Ort") = rowTarget("GUID_Ort")
										drSource("Flag_Basisort") = rowTarget("Flag_Basisort")
										drSource("Ortsbezeichnung") = rowTarget("Ortsbezeichnung")

									ElseIf GUID_Empty(NZ(drSource("GUID_Ort"), "").ToString) AndAlso
										NZ(drSource("Ortsbezeichnung").ToString.Trim.ToLower = "[Inhalt beim Export entfernt]".Trim.ToLower, True) Then

										drSource("Ortsbezeichnung") = rowTarget("Ortsbezeichnung")

									End If

								Case eTables.tblGeometrie


								Case Else
									' nichts machen

							End Select

						End If


						If lb_SkipInsert = False Then
							If rowTarget Is Nothing Then Continue For
							lb_EqualToInsert = False
							lb_EqualToUpdate = True

							If Me(oTable).HasDateChanged Then
								' Daten auf Updatebarkeit überprüfen
								lb_DateChanged_Source = DBValueToNullableDate(drSource("Date_Changed"), False)
								lb_DateChanged_Target = DBValueToNullableDate(rowTarget("Date_Changed"), False)
								If lb_DateChanged_Source.HasValue And lb_DateChanged_Target.HasValue Then
									If lb_DateChanged_Target >= lb_DateChanged_Source Then lb_EqualToUpdate = False
								End If
							End If

							If Properties.ChangedMode_OnlyNewer = True And lb_EqualToUpdate = False Then
								' Datensatz Skip, weil älter als der in der Datenbank
								Counter_Skipped_Update_Add(oTable, 1)
								InfoItems_Add(oTable, s_GUID, s_Caption, "Update", "Übersprungen: Datensatz älter als in Datenbank")

							Else
								lb_EqualToInsert = Not Functions.IsDataRowEqual(oTable, s_GUID, drSource, rowTarget, ls_ExcludeFields, lst_ChangedDataRowItems)

								If lb_EqualToInsert = False Then
									' Datensatz Skip, weil identisch
									Counter_Skipped_Update_Add(oTable, 1)
									InfoItems_Add(oTable, s_GUID, s_Caption, "Update", "Übersprungen: Datensatz identisch")

								Else
									Select Case oTable
										' set aside: eTables declares no tblAP_Methoden_Referenzen (table of another product): Case eTables.tblAP_Methoden_Referenzen
											' If Not UpdateDataRow(oTable, drSource, "ID_Mapping=" & NZ(rowTarget("ID_Mapping"), 0)) Then Return False

										Case Else
											If Not UpdateDataRow(oTable, drSource, "") Then Return False

									End Select

									If lst_ChangedDataRowItems.Count = 1 Then
										If lst_ChangedDataRowItems(0).ColumnName.Trim.ToLower = "Date_Changed".ToLower Then
											Counter_Skipped_Update_Add(oTable, 1)
											InfoItems_Add(oTable, s_GUID, s_Caption, "Update", "Übersprungen: Datensatz identisch")
											Continue For
										End If
									End If

									Counter_Updated_Add(oTable, 1)

									If Not lst_ChangedDataRowItems Is Nothing Then
										' Für die Anzeige keine Geschwindigkeitsprobleme bekommen
										Select Case oTable
											' set aside: eTables declares none of these tables (tables of another product): Case eTables.tblVektoren,
														' eTables.tblZuordnungHabitateFFH

											Case Else
												For Each dataRowChangeItem In lst_ChangedDataRowItems
													ChangedItems_Add(oTable, dataRowChangeItem)
												Next

										End Select

									End If

								End If
							End If
						Else
							' Daten enthalten den Eintrag noch nicht, müssen hinzugefügt werden, werden jetzt nur vorgemerkt insert-statt update-Prüfung
							If tbInsert Is Nothing Then
								tbInsert = New DataTable
								For Each col As DataColumn In drSource.Table.Columns
									tbInsert.Columns.Add(New DataColumn(col.ColumnName, col.DataType, col.Expression))
								Next
							End If
							tbInsert.Rows.Add(drSource.ItemArray)

						End If

					Next

			End Select

			Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

			If lst_DeleteKeys.Count > 0 Then
				Dim delCount As Integer

				' ggf. bereinigung der Daten (Inserts und Update abschließen
				' wird verwendet beim Versionsupdate


				' GUID's auflösten und löschen
				delCount = 0

				Select Case oTable

					Case eTables.tblGeometrie
						Dim del_Split As String()

						For Each del_GUID_Ort_IDOrtstyp In lst_DeleteKeys
							del_Split = del_GUID_Ort_IDOrtstyp.Split("|"c)

							del_SQL = "DELETE FROM tblGeometrieOrtstypen WHERE GUID_Ort=" & del_Split(0) & " AND ID_Ortstyp=" & del_Split(1)
							delCount += Application.Database.Execute(del_SQL)
						Next

						Counter_Deleted_Add(oTable, delCount)

					Case eTables.tblFFHLRTBewertungArten
						Dim del_Split As String()

						For Each del_GUID_Bewertung_IDLRTArt In lst_DeleteKeys
							del_Split = del_GUID_Bewertung_IDLRTArt.Split("|"c)

							del_SQL = "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" & del_Split(0) & " AND ID_LRTArt=" & del_Split(1)
							delCount += Application.Database.Execute(del_SQL)
						Next

						Counter_Deleted_Add(oTable, delCount)


					Case Else
						' Löschen
						sb.Clear()
						For Each del_GUID In lst_DeleteKeys
							If sb.Length > 0 Then sb.Append(",")
							sb.Append(del_GUID)
						Next

						Dim fieldtype As String
						fieldtype = Me(oTable).KeyFieldDataType.Name.Trim.ToLower

						If fieldtype = "GUID".ToLower Then
							del_SQL = "DELETE FROM " & Me(oTable).TableName & " WHERE " & Me(oTable).GUIDFieldName & " IN (" & sb.ToString & ")"

						ElseIf fieldtype = "Int".ToLower OrElse
								fieldtype = "Int32".ToLower OrElse
								fieldtype = "Int64".ToLower OrElse
								fieldtype = "Byte".Trim.ToLower Then
							del_SQL = "DELETE FROM " & Me(oTable).TableName & " WHERE " & Me(oTable).KeyFieldName & " IN (" & sb.ToString & ")"

						End If

						delCount += Application.Database.Execute(del_SQL)
						Counter_Deleted_Add(oTable, delCount)

				End Select
			End If

			If Not tbInsert Is Nothing Then
				Select Case Application.Database.DBMS
					Case eDBMS.eSQLServerCompact
						If Properties.ImportAsBulk Then
							If InsertDataset_Insert_Bulk(oTable, tbInsert, False, False) = False Then Return False
						Else
							If InsertDataset_Insert(oTable, tbInsert, True, False, False) = False Then Return False
						End If

					Case eDBMS.eAccess
						If Properties.ImportAsBulk Then
							If InsertDataset_Insert_Bulk(oTable, tbInsert, False, False) = False Then Return False
						Else
							If InsertDataset_Insert(oTable, tbInsert, True, False, False) = False Then Return False
						End If

					Case eDBMS.ePostGreSQL
						If InsertDataset_Insert(oTable, tbInsert, True, False, False) = False Then Return False

					Case Else
						If InsertDataset_Insert(oTable, tbInsert, False, False, False) = False Then Return False
				End Select

				Counter_Inserted_Add(oTable, tbInsert.Rows.Count)

			End If

			Return True

		Catch ex As Exception
			Application?.AddErrorLog(ex.Message, cRegistryName, "clsImport_MBCS_MultiBaseCS", "UpdateDataset", 0, 0, "", False)
			Throw New Exception("Das Aktualisieren geänderter Daten in der Ziel-Datenbank war nicht erfolgreich.", ex)
		End Try

	End Function

#End Region

End Class
