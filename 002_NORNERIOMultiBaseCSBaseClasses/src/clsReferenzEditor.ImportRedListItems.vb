' Lets the user pick one red list from a REST service, loads its items and matches each one to a
' species row in tblArten, then writes changed RL20016 values and the publication year
' (RLStand20016) inside a single database transaction. Each red-list item is matched by exact
' scientific name, then by German name, then through clsArt.ArtFromString, and subspecies are
' redirected to their parent. Unresolved names go into the shared _ImportErrors collection through
' Do_AddImportError, and every changed field is collected in a table. After the loop the user sees
' any errors and then that table, and the transaction is committed or rolled back depending on
' their choice.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.ModernButtons
Imports NORNERIO.Standard.Controls.PDEnhancedControls
Imports Syncfusion.Windows.Forms

Partial Public Class clsReferenzEditor

#Region "Private Variablen"

#End Region


	''' <summary>
	''' Species lookups use DataSets loaded once before the loop and never refreshed, so a second
	''' item that resolves to the same ID_Art is compared against the originally loaded value again.
	''' </summary>
	Public Sub Do_ImportRedListItems()
		Dim objREST_RoteListe As clsREST_RoteListe

		Dim objRedlistData As DataTable
		Dim objListsearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

		Dim RedListItems As Dictionary(Of Integer, clsREST_RoteListe.udtRedListItem)

		Dim frmProgress As frmProgress = Nothing

		Dim objArtData() As DataRow

		Dim objNodeData As clsArtNodeData
		Dim objArt As clsArt

		Dim lngID_Art As Integer = 0
		Dim strID_RedList As String
		Dim strYear As String = ""
		Dim lngYear As Integer = 0

		Dim objArtenRLSTandDS As DataSet = Nothing
		Dim objArtenDS As DataSet = Nothing

		Dim objSB As New System.Text.StringBuilder

		Dim objArtRow As DataRow
		Dim objArtIDsRLStandInserted As New List(Of Integer)

		Dim objChangedItems As DataTable
		Dim intCounter As Integer = 0
		Dim lngCounter As Integer = 0

		Dim frmShowTable As frmShowTable = Nothing

		Try
			' Errors left over from an earlier run are cleared, so the error form shows only this
			' import's problems.
			Me._ImportErrors.Clear()
			Me.Application.BusyStart("ImportReferenzDataBase")

			objREST_RoteListe = New clsREST_RoteListe(Me.Application)

			' The columns named below for display and search must exist in the table GetRedLists
			' returns.
			objRedlistData = objREST_RoteListe.GetRedLists

			With objListsearch
				.Datatable = objRedlistData

				.IndexColumn = "ID"
				.HeaderTitle = "Rote Liste auswählen"
				.Text = "MultiBaseCS"
				.ShowIndexColumn = False

				.VisibleColumns.Clear()
				.VisibleColumns.Add("organism_group")
				.VisibleColumns.Add("speciesgroup_label")
				.VisibleColumns.Add("reference")
				.VisibleColumns.Add("cycle_label")
				.VisibleColumns.Add("publication_year")

				.ColumnCaptions.Add("organism_group", "Gruppe")
				.ColumnCaptions.Add("speciesgroup_label", "Untergruppe")
				.ColumnCaptions.Add("reference", "Autoren")
				.ColumnCaptions.Add("cycle_label", "Bezeichnung")
				.ColumnCaptions.Add("publication_year", "Veröffentlichung")

				.ExcludeSearchColumns.Add("reference")
				.ExcludeSearchColumns.Add("cycle_id")
				.ExcludeSearchColumns.Add("latest")
				.ExcludeSearchColumns.Add("main_group")
				.ExcludeSearchColumns.Add("taxa_by_redlist_uri")
				.ExcludeSearchColumns.Add("successor_redlists")
				.ExcludeSearchColumns.Add("cycle_label")
				.ExcludeSearchColumns.Add("regions")
				.ExcludeSearchColumns.Add("publication_label")
				.ExcludeSearchColumns.Add("predecessor_redlists")

				.MultiSelect = False

			End With

			' Cancelling the picker leaves before any database access; the Finally block still
			' runs.
			If objListsearch.ShowDialog <> DialogResult.OK Then
				Exit Sub
			End If

			' A non-numeric year leaves lngYear at 0, which later skips every RLStand20016 update
			' while RL20016 is still processed; for example "2020" gives 2020 and "" gives 0.
			strYear = objListsearch.SelectedValue("publication_year").ToString.Trim
			If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strYear) Then
				lngYear = CInt(strYear)
			End If

			' The id must be numeric because GetRedListItems takes an Integer.
			strID_RedList = objListsearch.SelectedValue("id").ToString.Trim
			If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strID_RedList) = False Then
				Exit Sub
			End If

			RedListItems = objREST_RoteListe.GetRedListItems(CInt(strID_RedList))
			If RedListItems.Count = 0 Then
				Exit Sub
			End If

			' The whole species table is held in memory, and each red-list item is looked up with
			' DataTable.Select instead of a query per item.
			objSB.Append("SELECT ID_Art AS ID_Art, ID_TaxaStatus AS ID_TaxaStatus, ID_Parent AS ID_Parent, Art_Wissenschaftlich AS Art_Wissenschaftlich, Art_Deutsch AS Art_Deutsch, Autor AS Autor, ID_Kategorie AS ID_Kategorie, ")
			objSB.Append("RL20016 AS RL20016 FROM tblArten")
			objArtenDS = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, objSB.ToString, 0, False, Me.DataBase.Transaction, True, 0)

			' Rows are taken from this table by Do_GetArtDataRow; a row whose ID_Art comes back
			' null or 0 is treated as not yet existing.
			objArtenRLSTandDS = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, "SELECT * FROM tblArtenRLStand", 0, False, Me.DataBase.Transaction, True, 0)

			objArt = New clsArt(Me.Application)

			' Each row records one changed field with its old and new value, for review before the
			' commit.
			objChangedItems = New DataTable()
			objChangedItems.Columns.Add("ID_Art", Type.GetType("System.Int32"))
			objChangedItems.Columns.Add("Art_Deutsch", Type.GetType("System.String"))
			objChangedItems.Columns.Add("Art_Wissenschaftlich", Type.GetType("System.String"))
			objChangedItems.Columns.Add("Feld", Type.GetType("System.String"))
			objChangedItems.Columns.Add("Alter_Wert", Type.GetType("System.String"))
			objChangedItems.Columns.Add("Neuer_Wert", Type.GetType("System.String"))

			frmProgress = New frmProgress(False)

			With frmProgress
				.Title = Me.Application.Version.AppTitle
				.InfoText = "Daten werden verarbeitet... Bitte warten..."
				.MinValue = 0
				' The maximum equals the item count, because each item calls PerformStep once.
				.MaxValue = RedListItems.Count
				.Value = 0
				.Increment = 1
				.IsShowMarquee = False
				.AllowCancel = True
				.Show(Me.Application.System.MainWindow)
				System.Windows.Forms.Application.DoEvents()
			End With

			' All writes below run in this transaction, so the whole import can be committed or
			' rolled back as one unit after the review.
			Me.Application.NetObjects.Access.OpenConnection(Me.DataBase.Connection)
			Me.DataBase.BeginTransaction()

			For Each objRedListItem In RedListItems
				intCounter += 1
				lngCounter += 1

				frmProgress.PerformStep()
				' lngCounter counts 1 to 11 and is then reset, so DoEvents runs on every 11th
				' item; this keeps the window responsive and lets the cancel click register.
				If lngCounter > 10 Then
					lngCounter = 0
					System.Windows.Forms.Application.DoEvents()
				End If

				' A confirmed cancel only leaves the loop, so the changes made so far still go
				' through the error and review steps; answering No clears the flag so the loop
				' continues.
				If frmProgress.IsCancelClicked Then
					If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
						If frmProgress IsNot Nothing Then
							frmProgress?.CloseProgress()
							frmProgress?.Dispose()
							frmProgress = Nothing
						End If
						Exit For
					Else
						frmProgress.IsCancelClicked = False
					End If
				End If

				' Reset for each item, so the guard below is always true and the scientific-name
				' match is always tried first.
				lngID_Art = 0
				If lngID_Art = 0 Then
					' A name match counts only when it hits exactly one row; zero or several
					' matches fall through to the next way of matching.
					objArtData = objArtenDS.Tables(0).Select("Art_Wissenschaftlich=" & clsGlobalFunctions.FormatValue(objRedListItem.Value.Art_Wissenschaftlich, True, True, "", Nothing, False, False, False))
					If objArtData.Count() = 1 Then
						lngID_Art = CInt(clsGlobalFunctions.NZ(objArtData(0)("ID_Art"), 0))
					End If
				End If

				If lngID_Art = 0 Then
					objArtData = objArtenDS.Tables(0).Select("Art_Deutsch=" & clsGlobalFunctions.FormatValue(objRedListItem.Value.Art_Deutsch, True, True, "", Nothing, False, False, False))
					If objArtData.Count() = 1 Then
						lngID_Art = CInt(clsGlobalFunctions.NZ(objArtData(0)("ID_Art"), 0))
					End If
				End If

				If lngID_Art = 0 Then
					' objArt is reused for every item, and its ID_Art is read only when
					' ArtFromString returns True.
					If objArt.ArtFromString(objRedListItem.Value.Art_Wissenschaftlich, clsEnums.eKategorie.Alle, False) Then
						lngID_Art = objArt.ID_Art
					End If
				End If

				If lngID_Art = 0 Then
					If objArt.ArtFromString(objRedListItem.Value.Art_Deutsch, clsEnums.eKategorie.Alle, False) Then
						lngID_Art = objArt.ID_Art
					End If
				End If

				' The names come from the red-list item, and the ID is taken before any subspecies
				' redirect, so the review shows what the list contained.
				objNodeData = New clsArtNodeData
				With objNodeData
					.ID_Art = lngID_Art
					.Art_Wissenschaftlich = objRedListItem.Value.Art_Wissenschaftlich
					.Art_Deutsch = objRedListItem.Value.Art_Deutsch
				End With

				' An unresolved item is logged with ID 0 and skipped without any write.
				If lngID_Art = 0 Then
					Me.Do_AddImportError(lngID_Art, "Artbezeichnung", objRedListItem.Value.Art_Wissenschaftlich, "Keine gültige Artbezeichnung vorhanden.")
					Continue For
				Else
					' Dummy, negative-record and not-mapped species are skipped silently, with no
					' error logged.
					If Me.Application.NetObjects.Functions.IsDummyArt(lngID_Art) Then
						Continue For
					End If

					If Me.Application.NetObjects.Functions.IsNegativNachweis(lngID_Art) Then
						Continue For
					End If

					If Me.Application.NetObjects.Functions.IsNichtKartiert(lngID_Art) Then
						Continue For
					End If

					' For a subspecies, both the status and the year are written to the row named
					' by its ID_Parent rather than to the subspecies itself.
					objArtRow = Me.Do_GetArtDataRow(objArtenDS, lngID_Art)
					If CInt(clsGlobalFunctions.NZ(objArtRow("ID_TaxaStatus"), 0)) = clsEnums.eTaxaStatus.Unterart Then
						lngID_Art = CInt(clsGlobalFunctions.NZ(objArtRow("ID_Parent"), 0))
						objArtRow = Me.Do_GetArtDataRow(objArtenDS, lngID_Art)
					End If

					'Rote Liste
					If objRedListItem.Value.RoteListe.Trim <> clsGlobalFunctions.NZ(objArtRow("RL20016"), "").ToString.Trim Then
						' The values are compared after trimming, with null treated as ""; when
						' they differ, the change is recorded and the UPDATE also sets Flag_Sync
						' to 0. strYear now holds the SQL text.
						Me.AddChangedItem(objChangedItems, objNodeData, "RL20016", clsGlobalFunctions.NZ(objArtRow("RL20016"), "").ToString.Trim, objRedListItem.Value.RoteListe)
						strYear = "UPDATE tblArten SET Flag_Sync=0,RL20016=" & clsGlobalFunctions.FormatValue(objRedListItem.Value.RoteListe, True, True, "", Nothing, False, False, False) & " WHERE ID_Art=" & lngID_Art
						Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, strYear, 0, Me.DataBase.Transaction, True)
					End If

					'Rote Liste (Stand)
					If lngYear > 0 Then
						' The row is taken from the tblArtenRLStand DataSet and compared with the
						' selected list's year, with null treated as 0.
						objArtRow = Me.Do_GetArtDataRow(objArtenRLSTandDS, lngID_Art)
						If lngYear <> CInt(clsGlobalFunctions.NZ(objArtRow("RLStand20016"), 0)) Then
							AddChangedItem(objChangedItems, objNodeData, "RLStand20016", clsGlobalFunctions.NZ(objArtRow("RLStand20016"), "").ToString.Trim, CStr(lngYear))
							If clsGlobalFunctions.NZ(objArtRow("ID_Art"), 0) = 0 Then
								' The in-memory DataSet does not see the INSERT, so this list
								' stops a second insert for the same species within one run.
								If objArtIDsRLStandInserted.Contains(lngID_Art) = False Then
									strYear = "INSERT INTO tblArtenRLStand (ID_Art) VALUES (" & lngID_Art & ")"
									Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, strYear, 0, Me.DataBase.Transaction, True)
									objArtIDsRLStandInserted.Add(lngID_Art)
								End If
							End If

							' The UPDATE runs for both newly inserted and existing rows, so the
							' year is written either way.
							strYear = "UPDATE tblArtenRLStand SET Flag_Sync=0, RLStand20016=" & lngYear & " WHERE ID_Art=" & lngID_Art
							Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, strYear, 0, Me.DataBase.Transaction, True)
						End If
					End If
				End If
			Next

			' Answering No leaves without committing, and the Finally block then rolls back.
			If Me._ImportErrors.Count > 0 Then
				Me.ShowImportErrorsForm()
				If MessageBox.Show("Möchsten Sie den Import trotz der aufgetretenen Fehler fortsetzen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
					Exit Sub
				End If
			End If

			' With nothing changed, no review is shown and the transaction is left to the rollback
			' in the Finally block.
			If objChangedItems.Rows.Count = 0 Then
				Exit Sub
			End If

			' The read-only grid lists the collected changes; its OK and Cancel buttons decide
			' between commit and rollback.
			frmShowTable = New frmShowTable

			With frmShowTable.GridGroupingEx
				.AppTitle = Me.Application.Version.AppTitle
				.InternContextmenuOnHeaders_ShowColumnSelector = False
				.InternContextmenuOnHeaders_ShowRemoveColumn = False
				.InternContextmenuOnHeaders_Enabled = False
				.MultiSelect = True
				.IsUseAlternatingRowColor = Me.Application.Optionen.AppSettings.IsShowGrid2Farbig
				.IsUseGridLines = Me.Application.Optionen.AppSettings.IsShowGridLines
				.ListItemSize = Me.Application.Optionen.ViewSettings.ListItemSize
				.ListItemFont = Me.Application.Optionen.ViewSettings.ListItemFont
				.IsReadOnly = True

				.BeginUpdate()
				.SetDataSource(objChangedItems, True, True)
				.EndUpdate(True)
				.Refresh()
			End With

			With frmShowTable
				.Text = Me.Application.Version.AppTitle
				.Heading = "Änderungen durch diesen Import"
				.CancelButtonText = "Import zurückrollen"
				.OKButtonText = "Import übernehmen"
				.CancelButtonVisible = True

				' Uses the singular label for exactly one change.
				If objChangedItems.Rows.Count = 1 Then
					.Description = "1 Element"
				Else
					.Description = objChangedItems.Rows.Count & " Elemente"
				End If
			End With

			' The only commit path in the method: it needs the user to accept the reviewed
			' changes.
			If frmShowTable.ShowDialog(Me.Application.System.MainWindow) = DialogResult.OK Then
				Me.DataBase.CommitTransaction()

				MessageBox.Show("Der Import wurde abgeschlossen.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Else
				Me.DataBase.RollbackTransaction()

				MessageBox.Show("Der Import wurde zurückgerollt.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If

		Catch ex As Exception
			MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Finally
			' The Finally block runs on every exit, including the early Exit Sub paths and
			' exceptions, so uncommitted writes are rolled back and every form is released.
			objArtenDS?.Dispose()
			objArtenDS = Nothing

			Me.DataBase.RollbackTransaction()

			frmProgress?.CloseProgress()
			frmProgress?.Dispose()
			frmProgress = Nothing

			frmShowTable?.Dispose()
			objListsearch?.Dispose()

			' Uses the same key as BusyStart so the busy state is ended for this operation.
			Me.Application.BusyEnd("ImportReferenzDataBase")
		End Try

	End Sub

End Class
