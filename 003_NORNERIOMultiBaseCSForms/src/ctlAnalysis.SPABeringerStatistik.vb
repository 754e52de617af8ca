' Two analysis routines of the partial analysis control each build a DataTable, pass it to
' FillGrid, then adjust the grouping grid's columns (headers, widths, sort order), call EndUpdate
' and select the first row when there is one. The first hands data collection to clsSPAList,
' configured from the control's location GUIDs, origin GUID and species IDs, and shows one of four
' result tables chosen by _SPAAuswertung_Modus. The second queries data records in GUID batches
' and counts, per observer and species, young versus older birds in nested dictionaries. It then
' turns those counts into a six-column table. Both share _App, _GUIDs, _Progress and the grid, and
' FillGrid must run before any column descriptor is touched.
#Region "Imports"

Imports System.Text
Imports System.Drawing.Imaging
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports DotSpatial.Data
Imports Microsoft.VisualBasic.FileIO
Imports NetTopologySuite.Operation.Linemerge
Imports Syncfusion.Drawing
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping

#End Region

Partial Public Class ctlAnalysis
	Inherits System.Windows.Forms.UserControl

#Region "private variables"

#End Region

	''' <summary>
	''' Returns False only when the table chosen for the current mode is Nothing; in every other
	''' case it fills the grid and returns True.
	''' </summary>
	Private Function Analysis_SPABrutbestandszahlen() As Boolean

		Dim mySPABestandszahlenList As clsSPAList = Nothing
		Dim tmpDataTable As DataTable = Nothing

		' The application object is passed both to the constructor and to the Application property
		' before the inputs are set.
		mySPABestandszahlenList = New clsSPAList(_App)
		With mySPABestandszahlenList
			.Application = _App
			.GUIDsOrte = _GUIDs

			'Bereitstellen der XML Daten im gewünschten Modus
			.GUID_Herkunft = _SPAGUID_Herkunft
			.IDsArten = _SPAIDsArten
			' DoWork runs after all inputs are assigned, and only then are the result tables read;
			' ShowProgress is passed through unchanged.
			.DoWork(ShowProgress)
		End With

		'Zwischenstand beurteilen und ggf. Tabelle ausfüllen
		Select Case _SPAAuswertung_Modus
			' Modes are mapped to tables one to one; Case Else serves SummaryShort and any other
			' enum value.
			Case clsEnums.eSPAAuswertungModus.SummaryFull
				tmpDataTable = mySPABestandszahlenList.DataTableSummaryFull
			Case clsEnums.eSPAAuswertungModus.DataShort
				tmpDataTable = mySPABestandszahlenList.DataTableDataShort
			Case clsEnums.eSPAAuswertungModus.DataFull
				tmpDataTable = mySPABestandszahlenList.DataTableDataFull
			Case Else
				tmpDataTable = mySPABestandszahlenList.DataTableSummaryShort
		End Select

		If tmpDataTable Is Nothing Then
			SetError("Es konnten keine Daten ermittelt werden.")
			Return False
		Else
			' FillGrid comes first so that TableDescriptor holds the columns of this table before
			' visibility, headers and sorting are changed.
			FillGrid(tmpDataTable, False, False, Nothing)
			' Only DataTable columns the descriptor knows are made visible; names missing from the
			' descriptor are skipped without error.
			For Each myColumn As DataColumn In tmpDataTable.Columns
				If GridGroupingControl.TableDescriptor.Columns.Contains(myColumn.ColumnName) Then GridGroupingControl.TableDescriptor.VisibleColumns.Add(myColumn.ColumnName)
			Next

			'Spaltenüberschriften ändern
			Select Case _SPAAuswertung_Modus
				Case clsEnums.eSPAAuswertungModus.SummaryFull
					' These fixed column names are looked up without a Contains check, so the
					' table for this mode must supply each of them.
					GridGroupingControl.TableDescriptor.Columns("Jahr_Ersterfassung").HeaderText = "Jahre (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_Ersterfassung").HeaderText = "Brutpaare (Min, Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_Ersterfassung").HeaderText = "Brutpaare (Max, Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Unsicher_Ersterfassung").HeaderText = "Unsicher (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("NichtKartiert_Ersterfassung").HeaderText = "Nicht kartiert (Ersterfassung)"
					' Passes 2 to 10 are probed through their Jahr_ column. The empty Then branch
					' skips a missing pass; a present pass is assumed to have all seven related
					' columns. Example: a table holding Jahr_2 and Jahr_3 gets headers for passes
					' 2 and 3, and 4 to 10 are skipped.
					For w = 2 To 10
						If Not GridGroupingControl.TableDescriptor.Columns.Contains("Jahr_" & CStr(w)) Then
						Else
							'Zusatzinfos
							GridGroupingControl.TableDescriptor.Columns("Jahr_" & CStr(w)).HeaderText = "Jahre (" & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_" & CStr(w)).HeaderText = "Brutpaare (Min, " & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_" & CStr(w)).HeaderText = "Brutpaare (Max," & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("Unsicher_" & CStr(w)).HeaderText = "Unsicher (" & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("NichtKartiert_" & CStr(w)).HeaderText = "Nicht kartiert (" & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("SPATendenz_" & CStr(w)).HeaderText = "Entwicklung (" & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("SPATendenzValue_" & CStr(w)).HeaderText = "Entwicklung-Wert (" & CStr(w) & ". Durchgang)"
						End If
					Next

					' Widths are resized only after every header in this branch has been renamed.
					GridGroupingControl.SetColumnWidthsResizeToFit(400, True)

					' Summary mode sorts only by species name, while both data modes add the
					' location name as a second sort key.
					GridGroupingControl.TableDescriptor.SortedColumns.Add("Artname", System.ComponentModel.ListSortDirection.Ascending)

				Case clsEnums.eSPAAuswertungModus.DataShort
					' DataShort names both the latest survey and the first survey, so every column
					' is fixed and none is numbered by pass.
					GridGroupingControl.TableDescriptor.Columns("Jahr_LetzteErfassung").HeaderText = "Jahr (jüngste Erfassung)"
					GridGroupingControl.TableDescriptor.Columns("Durchgang_LetzteErfassung").HeaderText = "Durchgang (jüngste Erfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_LetzteErfassung").HeaderText = "Brutpaare (Min, jüngste Erfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_LetzteErfassung").HeaderText = "Brutpaare (Max, jüngste Erfassung)"
					GridGroupingControl.TableDescriptor.Columns("Unsicher_LetzteErfassung").HeaderText = "Unsicher (jüngste Erfassung)"
					GridGroupingControl.TableDescriptor.Columns("Unsicher_Ersterfassung").HeaderText = "Unsicher (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("NichtKartiert_LetzteErfassung").HeaderText = "Nicht kartiert (jüngste Erfassung)"
					GridGroupingControl.TableDescriptor.Columns("NichtKartiert_Ersterfassung").HeaderText = "Nicht kartiert (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Jahr_Ersterfassung").HeaderText = "Jahr (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_Ersterfassung").HeaderText = "Brutpaare (Min, Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_Ersterfassung").HeaderText = "Brutpaare (Max, Ersterfassung)"

					GridGroupingControl.SetColumnWidthsResizeToFit(400, True)

					GridGroupingControl.TableDescriptor.SortedColumns.Add("Artname", System.ComponentModel.ListSortDirection.Ascending)
					GridGroupingControl.TableDescriptor.SortedColumns.Add("Ortsbezeichnung", System.ComponentModel.ListSortDirection.Ascending)

				' DataFull uses the same per-pass loop as SummaryFull but has no Entwicklung
				' columns. It also renames Max_Durchgang.
				Case clsEnums.eSPAAuswertungModus.DataFull
					GridGroupingControl.TableDescriptor.Columns("Jahr_Ersterfassung").HeaderText = "Jahr (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_Ersterfassung").HeaderText = "Brutpaare (Min, Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_Ersterfassung").HeaderText = "Brutpaare (Max, Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Unsicher_Ersterfassung").HeaderText = "Unsicher (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("NichtKartiert_Ersterfassung").HeaderText = "Nicht kartiert (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Max_Durchgang").HeaderText = "jüngster Durchgang"
					For w = 2 To 10
						If Not GridGroupingControl.TableDescriptor.Columns.Contains("Jahr_" & CStr(w)) Then
						Else
							'Zusatzinfos
							GridGroupingControl.TableDescriptor.Columns("Jahr_" & CStr(w)).HeaderText = "Jahre (" & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_" & CStr(w)).HeaderText = "Brutpaare (Min, " & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_" & CStr(w)).HeaderText = "Brutpaare (Max," & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("Unsicher_" & CStr(w)).HeaderText = "Unsicher (" & CStr(w) & ". Durchgang)"
							GridGroupingControl.TableDescriptor.Columns("NichtKartiert_" & CStr(w)).HeaderText = "Nicht kartiert (" & CStr(w) & ". Durchgang)"
						End If
					Next

					GridGroupingControl.SetColumnWidthsResizeToFit(400, True)

					GridGroupingControl.TableDescriptor.SortedColumns.Add("Artname", System.ComponentModel.ListSortDirection.Ascending)
					GridGroupingControl.TableDescriptor.SortedColumns.Add("Ortsbezeichnung", System.ComponentModel.ListSortDirection.Ascending)

				' The default layout compares first and latest survey counts, together with the
				' tendency columns.
				Case Else
					GridGroupingControl.TableDescriptor.Columns("SPATendenz").HeaderText = "Entwicklung"
					GridGroupingControl.TableDescriptor.Columns("SPATendenzValue").HeaderText = "Entwicklung-Wert"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_First").HeaderText = "Brutpaare (Min, Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_First").HeaderText = "Brutpaare (Max, Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Min_Last").HeaderText = "Brutpaare (Min, jüngste Erfassung)"
					GridGroupingControl.TableDescriptor.Columns("Anzahl_Max_Last").HeaderText = "Brutpaare (Max, jüngste Erfassung)"

					GridGroupingControl.TableDescriptor.Columns("Unsicher_Ersterfassung").HeaderText = "Unsicher (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("Unsicher_Last").HeaderText = "Unsicher (jüngste Erfassung)"

					GridGroupingControl.TableDescriptor.Columns("NichtKartiert_Ersterfassung").HeaderText = "Nicht kartiert (Ersterfassung)"
					GridGroupingControl.TableDescriptor.Columns("NichtKartiert_Last").HeaderText = "Nicht kartiert (jüngste Erfassung)"

					GridGroupingControl.SetColumnWidthsResizeToFit(400, True)

					' Only this branch clears existing sort columns before adding Artname; the
					' other branches append to whatever list is already there.
					GridGroupingControl.TableDescriptor.SortedColumns.Clear()
					GridGroupingControl.TableDescriptor.SortedColumns.Add("Artname", System.ComponentModel.ListSortDirection.Ascending)
			End Select
		End If
		' Shared tail for every successful mode: close the grid update, repaint, then select the
		' first row.
		GridGroupingControl.EndUpdate(True)
		GridGroupingControl.Invalidate()

		' Row selection is skipped for an empty result, so SelectRow(0) is never called on an
		' empty table model.
		If GridGroupingControl.TableModel.RowCount > 0 Then
			GridGroupingControl.SelectRow(0)
		End If

		GridGroupingControl.Refresh()

		Return True
	End Function

	''' <summary>
	''' Returns False only when the user cancels during the loop; otherwise it always fills the
	''' grid, even with no rows.
	''' </summary>
	Private Function Analysis_BirdBase_BeringerStatistik() As Boolean

		Dim mySB As New Text.StringBuilder
		Dim myMiniSB As New Text.StringBuilder
		Dim myDataSet As DataSet
		' Observer GUID maps to species ID, which maps to that species' counts of young (pulli)
		' and older birds for that observer.
		Dim myColletion_PullialterAnzahl As New Dictionary(Of String, Dictionary(Of Integer, udtBirdBaseArtAlterData))
		' For each observer GUID, only the first name seen and the first non-blank ringer code
		' seen are kept; later rows never overwrite them.
		Dim myColletion_BeobachterNamen As New Dictionary(Of String, String)
		Dim myColletion_BeobachterBeringerkennung As New Dictionary(Of String, String)
		Dim myArtAlterData As udtBirdBaseArtAlterData
		Dim myIDArt As Integer
		Dim myIDAlter As Integer
		Dim myGUID_Beobachter As String
		Dim myBeobachter As String
		Dim myBeringernummer As String

		' With no GUIDs, no query runs and no progress form opens, and an empty table with headers
		' is still shown.
		If _GUIDs.Count > 0 Then
			If _ShowProgress Then
				_Progress = New frmProgress(False)
				With _Progress
					.AllowCancel = True
					.Title = _App.Version.AppTitle
					.MinValue = 0
					' The progress range is the GUID count, so each GUID must advance it exactly
					' once.
					.MaxValue = _GUIDs.Count
					.Value = 0
					.Increment = 1
					.InfoText = "Daten werden verarbeitet... Bitte warten..."
					.Show(_App.System.MainWindow)
					.Refresh()
				End With
			End If
			For i As Integer = 0 To _GUIDs.Count - 1
				' Cancellation is checked once per GUID. It closes the progress form, resets the
				' work state and returns without touching the grid.
				If _WorkState = ctlAnalysis.eWorkState.CancelQuestioned Then
					If _Progress IsNot Nothing Then _Progress.CloseProgress()
					_Progress = Nothing
					_WorkState = ctlAnalysis.eWorkState.NoWork
					Return False
				End If

				' The first GUID is added without a leading comma, which keeps the IN list well
				' formed.
				If mySB.ToString = "" Then
					mySB.Append(FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True))
				Else
					mySB.Append("," & FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True))
				End If

				' A batch is flushed once its text exceeds cDBQueryLength, or at the last GUID so
				' no remainder is left. Because the check follows the append, a batch can exceed
				' the limit by one GUID.
				If mySB.ToString.Length > cDBQueryLength Or i = _GUIDs.Count - 1 Then
					myMiniSB.Clear()
					myMiniSB.Append("SELECT tblDaten.ID_Alter, tblDaten.ID_Art, tblBeobachter.Beobachter, tblBeobachter.ID_Personentyp, tblBeobachter.Code_Beringer, tblDaten.GUID_Beobachter ")
					myMiniSB.Append("FROM tblDaten ")
					' The left outer join keeps data records that have no observer row; their
					' observer columns come back null.
					myMiniSB.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
					myMiniSB.Append("WHERE GUID_Daten IN (" & mySB.ToString & ") ")
					' The buffer is cleared right after the SQL is built, so the next GUID starts
					' a new batch.
					mySB.Clear()
					myDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, myMiniSB.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
					' A missing or empty result still advances progress, and Continue For then
					' skips the step at the loop end, so one step is taken per GUID.
					If myDataSet Is Nothing Then
						If _Progress IsNot Nothing Then _Progress.PerformStep()
						Continue For
					ElseIf myDataSet.Tables(0).Rows.Count = 0 Then
						If _Progress IsNot Nothing Then _Progress.PerformStep()
						Continue For
					End If

					For Each myDataRow As DataRow In myDataSet.Tables(0).Rows
						' NZ turns null age and species into 0, so records without an age count as
						' older and records without a species are grouped under ID 0.
						myIDAlter = NZ(myDataRow("ID_Alter"), 0)
						myIDArt = NZ(myDataRow("ID_Art"), 0)

						myGUID_Beobachter = FormatGUID_Std(NZ(myDataRow("GUID_Beobachter"), "").ToString)
						myBeobachter = NZ(myDataRow("Beobachter"), "")
						myBeringernummer = NZ(myDataRow("Code_Beringer"), "")

						' _WorkedItems counts returned rows, not processed GUIDs.
						_WorkedItems += 1

						'Beobachter
						If Not myColletion_BeobachterNamen.ContainsKey(myGUID_Beobachter) Then
							myColletion_BeobachterNamen.Add(myGUID_Beobachter, myBeobachter)
						End If

						If myBeringernummer.Trim <> "" Then
							If Not myColletion_BeobachterBeringerkennung.ContainsKey(myGUID_Beobachter) Then
								myColletion_BeobachterBeringerkennung.Add(myGUID_Beobachter, myBeringernummer)
							End If
						End If

						If Not myColletion_PullialterAnzahl.ContainsKey(myGUID_Beobachter) Then
							myColletion_PullialterAnzahl.Add(myGUID_Beobachter, New Dictionary(Of Integer, udtBirdBaseArtAlterData))
						End If

						' An existing entry is fetched and removed, then added back after the
						' tally, so the dictionary always holds the updated counts.
						If Not myColletion_PullialterAnzahl(myGUID_Beobachter).ContainsKey(myIDArt) Then
							myArtAlterData = New udtBirdBaseArtAlterData
							myArtAlterData.Anzahl_Pulli = 0
							myArtAlterData.Anzahl_Older = 0
						Else
							myArtAlterData = myColletion_PullialterAnzahl(myGUID_Beobachter).Item(myIDArt)
							myColletion_PullialterAnzahl(myGUID_Beobachter).Remove(myIDArt)
						End If

						' Only RufusNestling and ThreeWeekOld count as pulli; every other age ID,
						' including 0, counts as older.
						Select Case myIDAlter
							Case clsEnums.eAlter.RufusNestling, clsEnums.eAlter.ThreeWeekOld
								myArtAlterData.Anzahl_Pulli += 1
							Case Else
								myArtAlterData.Anzahl_Older += 1
						End Select

						myColletion_PullialterAnzahl(myGUID_Beobachter).Add(myIDArt, myArtAlterData)
					Next
				End If
				If _Progress IsNot Nothing Then _Progress.PerformStep()
			Next
		End If
		' Progress is closed after the loop, so the second close before the grid update finds
		' Nothing.
		If _Progress IsNot Nothing Then _Progress.CloseProgress()
		_Progress = Nothing

		'Globale Datenspalten initialisieren
		Dim myTable As New DataTable
		Dim myColumn As DataColumn
		Dim myRow As DataRow
		Dim myBeobachter_GUID As String
		Dim myID_Art As Integer

		' Three text columns (observer, ringer code, species) and three integer counts make up the
		' result layout.
		myColumn = New DataColumn("Beobachter")
		myColumn.DataType = System.Type.GetType("System.String")
		myTable.Columns.Add(myColumn)

		myColumn = New DataColumn("Beringernummer")
		myColumn.DataType = System.Type.GetType("System.String")
		myTable.Columns.Add(myColumn)

		myColumn = New DataColumn("Art")
		myColumn.DataType = System.Type.GetType("System.String")
		myTable.Columns.Add(myColumn)

		myColumn = New DataColumn("pulli")
		myColumn.DataType = System.Type.GetType("System.Int32")
		myTable.Columns.Add(myColumn)

		myColumn = New DataColumn("älter")
		myColumn.DataType = System.Type.GetType("System.Int32")
		myTable.Columns.Add(myColumn)

		myColumn = New DataColumn("gesamt")
		myColumn.DataType = System.Type.GetType("System.Int32")
		myTable.Columns.Add(myColumn)

		For Each myBeobachter_GUID In myColletion_BeobachterNamen.Keys
			' Each names key also got a count dictionary on the same row, so this guard only
			' protects against that invariant being broken.
			If Not myColletion_PullialterAnzahl.ContainsKey(myBeobachter_GUID) Then Continue For

			For Each myID_Art In myColletion_PullialterAnzahl(myBeobachter_GUID).Keys
				myRow = myTable.NewRow
				With myRow
					' One row per observer and species; for example, 3 pulli and 2 older birds
					' give pulli 3, älter 2 and gesamt 5.
					.Item("Beobachter") = myColletion_BeobachterNamen.Item(myBeobachter_GUID)

					If myColletion_BeobachterBeringerkennung.ContainsKey(myBeobachter_GUID) Then
						.Item("Beringernummer") = myColletion_BeobachterBeringerkennung.Item(myBeobachter_GUID)
					Else
						' Observers that never had a non-blank ringer code get an empty string
						' rather than DBNull.
						.Item("Beringernummer") = ""
					End If

					' Species text comes from the ArtData lookup by ID, and ID 0 from null records
					' is looked up as is.
					.Item("Art") = _App.NetObjects.ArtData.ArtData(myID_Art).DisplayText_BirdBase
					.Item("pulli") = myColletion_PullialterAnzahl.Item(myBeobachter_GUID).Item(myID_Art).Anzahl_Pulli
					.Item("älter") = myColletion_PullialterAnzahl.Item(myBeobachter_GUID).Item(myID_Art).Anzahl_Older
					.Item("gesamt") = myColletion_PullialterAnzahl.Item(myBeobachter_GUID).Item(myID_Art).Anzahl_Pulli + myColletion_PullialterAnzahl.Item(myBeobachter_GUID).Item(myID_Art).Anzahl_Older
				End With
				myTable.Rows.Add(myRow)
			Next
		Next

		FillGrid(myTable, False, False, Nothing)
		' Fixed widths are used here instead of resize-to-fit: 200 for observer, 300 for species
		' and 100 for each count.
		For Each myGCD As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In GridGroupingControl.TableDescriptor.Columns
			Select Case myGCD.Name
				Case "Beobachter"
					myGCD.Width = 200
				Case "Art"
					myGCD.Width = 300
				Case Else
					myGCD.Width = 100
			End Select
		Next

		'weitere Sortierung
		GridGroupingControl.TableDescriptor.SortedColumns.Add("Beobachter", System.ComponentModel.ListSortDirection.Ascending)
		GridGroupingControl.TableDescriptor.SortedColumns.Add("Art", System.ComponentModel.ListSortDirection.Ascending)

		If _Progress IsNot Nothing Then _Progress.CloseProgress()
		_Progress = Nothing

		GridGroupingControl.EndUpdate(True)
		GridGroupingControl.Invalidate()

		If GridGroupingControl.TableModel.RowCount > 0 Then
			GridGroupingControl.SelectRow(0)
		End If

		GridGroupingControl.Refresh()
		Return True
	End Function
End Class
