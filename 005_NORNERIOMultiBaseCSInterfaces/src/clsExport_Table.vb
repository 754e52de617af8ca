Imports NORNERIO.Standard.Components

Public Class clsExport_Table

	' Allgemeine Sachen dieser Klasse
	Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
	Private Const cClassName As String = "clsExport_Table"

	Public Event WorkDone()
	Public Event WorkCanceled()

	' Die Form, die den Fortschritt anzeigt
	Private WithEvents _Progress As Standard.Components.Forms.frmProgress

	Private _NumToWork As Integer = 0
	Private _NumWorkDone As Integer = 0
	Private _Tables As List(Of BaseClasses.clsTableStorageTable) = Nothing
	Private _Storage As BaseClasses.clsTableStorage = Nothing


	''' <summary>
	''' Der Tabellenspeicher, in den exportiert wird
	''' </summary>
	Private ReadOnly Property Storage As BaseClasses.clsTableStorage
		Get
			If _Storage Is Nothing Then
				' Created on first use, and it takes the application's proxy.
				_Storage = New BaseClasses.clsTableStorage()
				_Storage.Proxy = Application.Proxy.Proxy
			End If
			Return _Storage
		End Get
	End Property

	''' <summary>
	''' Der Konstruktor
	''' </summary>
	''' <param name="Application">Eine Referenz auf die Hauptklasse dieser Anwendung</param>
	Public Sub New(ByVal Application As BaseClasses.clsApplication)
		_Application = Application

	End Sub


	''' <summary>
	''' Gibt die Anwendung zurück
	''' </summary>
	Public ReadOnly Property Application As BaseClasses.clsApplication = Nothing

	''' <summary>
	''' Überpruft, ob die Voraussetzungen zum Exportieren gegeben sind, und bereitet den Export vor
	''' </summary>
	Public Function StartExport() As Boolean
		Dim sResult As String = ""
		Dim ds As DataSet = Nothing
		Dim dt As DataTable = Nothing
		Dim iNumRows As Integer = 0
		Dim sSQL As String = ""

		' Only one export may run at a time. A run in progress or a pending cancel blocks a new
		' start.
		If WorkState <> clsEnums.eExportState.NoWork Then
			Return False
		End If

		_NumToWork = 0
		_NumWorkDone = 0


		_Tables = Storage.GetTables(Properties.Table_Type)
		For Each tank As BaseClasses.clsTableStorageTable In _Tables
			If tank.ExportWhereClause.Trim() = "" Then
				sSQL = "SELECT * FROM " & tank.TableName
			Else
				sSQL = "SELECT * FROM " & tank.TableName & " WHERE " & tank.ExportWhereClause
			End If

			ds = Application.Database.GetDataset(sSQL)
			' Copy separates the table from its DataSet, so it can be renamed and kept on the
			' tank.
			dt = ds.Tables(0).Copy()
			dt.TableName = tank.TableName
			tank.DataTable = dt
			' The total over all tables becomes the progress maximum.
			iNumRows += dt.Rows.Count
		Next

		ds?.Dispose()
		ds = Nothing

		' If every table is empty, no storage entry is created.
		If iNumRows = 0 Then
			MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", Application.Version.AppTitle,
							MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End If

		_NumToWork = iNumRows

		' Nun den Fortschrittsbalken anzeigen
		If ShowProgress Then

			_Progress = New Forms.frmProgress(False)
			With _Progress
				.AllowCancel = True
				.Title = Application.Version.AppTitle
				.MinValue = 0
				.MaxValue = NumToWork
				.Value = 0
				.Increment = 1
				.InfoText = "Daten werden exportiert... Bitte warten..."
				.Show(Application.System.MainWindow)
				.Refresh()
			End With
			' Lets the progress form paint before the storage call holds up the UI thread.
			System.Windows.Forms.Application.DoEvents()


		End If

		sResult = Storage.CreateStorage(Properties.Table_Type, Properties.Storage_Description,
										Properties.Storage_UserName, Properties.Storage_EMail)

		' An empty ID from CreateStorage means the storage entry could not be created.
		If sResult.Trim() = "" Then
			StopExport()
			MessageBox.Show("Der Export kann nicht gestartet werden.", Application.Version.AppTitle,
							MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End If

		Properties.Storage_ID_Storage = sResult

		Return True

	End Function


	Private Function StopExport() As Boolean

		_Progress?.CloseProgress()
		_Progress = Nothing
		System.Windows.Forms.Application.DoEvents()

		Return True
	End Function


	''' <summary>
	''' Führt den Export durch
	''' </summary>
	Public Function DoExport() As Boolean
		Dim bResult As Boolean = True
		Dim dtSend As DataTable = Nothing

		' This relies on StartExport having returned True, which filled _Tables and the storage
		' ID.
		WorkState = clsEnums.eExportState.InProgress

		For Each tank As BaseClasses.clsTableStorageTable In _Tables

			If dtSend IsNot Nothing Then
				dtSend.Dispose()
				dtSend = Nothing
			End If

			If tank.DataTable Is Nothing Then
				Continue For
			ElseIf tank.DataTable.Rows.Count = 0 Then
				Continue For
			End If

			' Clone copies only the schema, so rows are rebuilt from their values.
			dtSend = tank.DataTable.Clone()

			For Each rowOriginal As DataRow In tank.DataTable.Rows
				Dim rowSend As DataRow = dtSend.NewRow()

				rowSend.ItemArray = rowOriginal.ItemArray
				dtSend.Rows.Add(rowSend)

				' sobald mehr als 10 Datensätze gesammelt sind, wird ein SendDataRows ausgeführt
				If dtSend.Rows.Count > 10 Then
					' Batches go out once eleven rows are collected, because the check is "more
					' than 10". For 25 rows that means sends of 11 and 11, then 3 after the loop.
					' Clearing the rows keeps the cloned schema for the next batch.
					Storage.SendDataRows(Properties.Storage_ID_Storage, tank.TableName, tank.KeyFieldName, dtSend)
					dtSend.Rows.Clear()
				End If

				_NumWorkDone += 1

				If _Progress IsNot Nothing Then
					_Progress?.PerformStep()
				End If

				' Cancellation is checked after every row. It returns True without calling
				' ExportComplete, and rows still waiting in dtSend are not sent.
				If WorkState = clsEnums.eExportState.CancelQuestioned Then
					StopExport()
					WorkState = clsEnums.eExportState.NoWork
					RaiseEvent WorkCanceled()
					Return True
				End If

			Next

			' ... und die restlichen Datensätze ebenfalls schicken
			If dtSend.Rows.Count > 0 Then
				Storage.SendDataRows(Properties.Storage_ID_Storage, tank.TableName, tank.KeyFieldName, dtSend)
				dtSend.Rows.Clear()
			End If

			tank.DataTable.Dispose()
			tank.DataTable = Nothing

		Next
		' The export is marked complete only after every table has been fully sent.
		Storage.ExportComplete(Properties.Storage_ID_Storage)
		StopExport()
		WorkState = clsEnums.eExportState.NoWork
		RaiseEvent WorkDone()
		Return bResult


	End Function


	#Region "Sonstiges"

	''' <summary>
	''' Der aktuelle Bearbeitungszustand des Exports
	''' </summary>
	Public Property WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

	''' <summary>
	''' Die Eigenschaften des Exports
	''' </summary>
	Public Property Properties As clsExport_Table_Properties = Nothing

	''' <summary>
	''' Gibt an, ob das Progress-Formular angezeigt werden soll
	''' </summary>
	Public Property ShowProgress As Boolean = True

	''' <summary>
	''' Die Anzahl der zu bearbeitenden Einträge
	''' </summary>
	Public ReadOnly Property NumToWork As Integer
		Get
			Return _NumToWork
		End Get
	End Property

	''' <summary>
	''' Die Anzahl der erledigten Einträge
	''' </summary>
	Public ReadOnly Property NumWorkDone As Integer
		Get
			Return _NumWorkDone
		End Get
	End Property

	''' <summary>
	''' Wenn auf den Progress-Screen abgebrochen wird
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

		If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?",
						   Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
			' This only sets the flag. DoExport sees it at its next per-row check and does the
			' cleanup there.
			WorkState = clsEnums.eExportState.CancelQuestioned
			_Progress.CloseProgress()
			System.Windows.Forms.Application.DoEvents()
		End If
	End Sub

	#End Region
End Class
