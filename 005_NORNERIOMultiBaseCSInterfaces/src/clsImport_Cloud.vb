' Imports observation records and every record they reference from the cloud service into the
' local database, inside the application's already open transaction. StartImport checks the
' preconditions and the login, widens the date window, resets the counters and the GUID work
' lists, shows a progress form if wanted and then calls ImportData, which has ImportBeobachtungen
' run ImportTable for each cloud table in a fixed order. tblDaten is read page by page by date;
' each later table is read by the GUIDs that GetDatasetIDs and the mapping queries in
' ImportTableExt queued while the earlier tables were imported. The clsCloudFunctions instance
' writes the rows and raises insert, update, delete and skip events, which fill per-table counters
' and advance the progress bar. A cancel on the progress form sets WorkState, and the loops check
' it between batches so the import stops there.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses

Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.NetObjects
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.Forms
Imports NORNERIO.MultiBaseCS.Interfaces.Forms


''' <summary>
''' One instance holds the state of one import run. StartImport refuses a new run until WorkState is
''' back at NoImport, so an instance can be reused only after the previous run has finished or been
''' cancelled.
''' </summary>
Public Class clsImport_Cloud
	''' <summary>
	''' Created and configured in the constructor. StartImport sets the credentials on it again for
	''' every run, and all server reads in this class go through it.
	''' </summary>
	Private _CloudService As clsCloudService = Nothing

	''' <summary>
	''' Both GUIDs are trimmed by their property setters. Only GUID_Import is passed on, to
	''' CloudFunctions, just before ImportData starts.
	''' </summary>
	Private _GUID_User As String = ""
	Private _GUID_Import As String = ""

	''' <summary>
	''' These lists are the work queues between tables. AddGUID inserts normalized GUIDs at index 0,
	''' and ImportTable removes them from the end, so they leave the queue in the order they
	''' arrived. StartImport creates them anew for each run, so they are Nothing until the first
	''' StartImport.
	''' </summary>
	Private _GUID_Beobachter As List(Of String)
	Private _GUID_Orte As List(Of String)
	Private _GUID_Regionen As List(Of String)
	Private _GUID_Files As List(Of String)
	Private _GUID_Atlas As List(Of String)
	Private _GUID_Sammlung As List(Of String)
	Private _GUID_Herkunft As List(Of String)
	Private _GUID_Datenbankherkunft As List(Of String)
	Private _GUID_Aufnahme As List(Of String)
	Private _GUID_Daten As List(Of String)
	Private _GUID_Literatur As List(Of String)
	Private _GUID_MonitoringDaten As List(Of String)


	''' <summary>
	''' Per-table result counters, keyed by the local table enum. A missing key means zero. They are
	''' filled only through the *_Add methods, which the CloudFunctions event handlers at the end of
	''' the class call.
	''' </summary>
	Private _Counter_Inserted As New Dictionary(Of clsTables.eTables, Integer)
	Private _Counter_Updated As New Dictionary(Of clsTables.eTables, Integer)
	Private _Counter_IsLocked As New Dictionary(Of clsTables.eTables, Integer)
	Private _Counter_Skipped_Update As New Dictionary(Of clsTables.eTables, Integer)
	Private _Counter_Deleted As New Dictionary(Of clsTables.eTables, Integer)
	''' <summary>
	''' As the Default property, an expression such as oImport(clsTables.eTables.tblDaten) returns
	''' the insert count. Reading a table that has never been counted adds a zero entry to the
	''' dictionary, so even a read changes its contents.
	''' </summary>
	Default Public ReadOnly Property Counter_Inserted(Table As clsTables.eTables) As Integer
		Get
			If Not _Counter_Inserted.ContainsKey(Table) Then _Counter_Inserted.Add(Table, 0)
			Return _Counter_Inserted(Table)
		End Get
	End Property
	Public ReadOnly Property Counter_Updated(Table As clsTables.eTables) As Integer
		Get
			If Not _Counter_Updated.ContainsKey(Table) Then _Counter_Updated.Add(Table, 0)
			Return _Counter_Updated(Table)
		End Get
	End Property
	Public ReadOnly Property Counter_Locked(Table As clsTables.eTables) As Integer
		Get
			If Not _Counter_IsLocked.ContainsKey(Table) Then _Counter_IsLocked.Add(Table, 0)
			Return _Counter_IsLocked(Table)
		End Get
	End Property
	Public ReadOnly Property Counter_Skipped_Update(Table As clsTables.eTables) As Integer
		Get
			If Not _Counter_Skipped_Update.ContainsKey(Table) Then _Counter_Skipped_Update.Add(Table, 0)
			Return _Counter_Skipped_Update(Table)
		End Get
	End Property
	Public ReadOnly Property Counter_Deleted(Table As clsTables.eTables) As Integer
		Get
			If Not _Counter_Deleted.ContainsKey(Table) Then _Counter_Deleted.Add(Table, 0)
			Return _Counter_Deleted(Table)
		End Get
	End Property


	''' <summary>
	''' WithEvents lets _Progress_CancelClicked receive the cancel button. The field stays Nothing
	''' when ShowProgress is False, which is why every use is guarded by IsNot Nothing or ?. .
	''' </summary>
	Private WithEvents _Progress As frmProgress

	Private WithEvents _CloudFunctions As clsCloudFunctions
	''' <summary>
	''' Created on first access. Because _CloudFunctions is declared WithEvents, the assignment here
	''' also connects the InsertItem, UpdateItem, DeletedItem and SkipUpdateItem handlers below. The
	''' settings turn off data deletion, turn off disabling of the lock status and turn off the
	''' service download date and flag. They turn on the last-import flag and set the import work
	''' mode. After that, StartImport changes only the Changed flags and GUID_Import.
	''' </summary>
	Private ReadOnly Property CloudFunctions As clsCloudFunctions
		Get
			If _CloudFunctions Is Nothing Then
				_CloudFunctions = New clsCloudFunctions(Application)
				With _CloudFunctions
					.CommandTimeOut = Application.Database.CommandTimeOut
					.DoDeleteData = False
					.CanDisableLockStatus = False
					.SetDateServiceDownload = False
					.SetFlagServiceDownload = False
					.SetFlagLastImport = True
					.CloudWorkModus = BaseClasses.clsEnums.eCloudWorkModus.Import
				End With
			End If
			Return _CloudFunctions
		End Get
	End Property




	''' <summary>
	''' ImportData raises WorkDone only when the run ends without a cancel. A cancel is reported
	''' through WorkCanceled, which ImportTableExt raises, so at most one of the two is raised per
	''' run.
	''' </summary>
	Public Event WorkDone()
	Public Event WorkCanceled()

	Public Event ShowWaitBar(ByVal InfoText As String)
	Public Event CloseWaitBar()

	Public Property OverwriteData As Boolean = True
	Public Property ShowProgress As Boolean = True
	''' <summary>
	''' Cleared at the start of every StartImport, so it holds the entries of the latest run only.
	''' </summary>
	Public ReadOnly Property ImportErrors As List(Of clsLogItem) = New List(Of clsLogItem)

	''' <summary>
	''' StartImport sets NumToWork to the server count of matching tblDaten rows, capped at
	''' MaxItems, and resets NumDone to 0 before importing.
	''' </summary>
	Public ReadOnly Property ImportStat As clsImportStat = New clsImportStat


	''' <summary>
	''' Must be set before StartImport, which reads it without a Nothing check. StartImport also
	''' rewrites StartDatum and EndDatum on this object, so afterwards the caller sees the widened
	''' window and not the dates it passed in.
	''' </summary>
	Public Property Properties As clsImport_Cloud_Properties = Nothing

	Public Property Application As clsApplication

	''' <summary>
	''' Moves from NoImport to InProgress in ImportData and to CancelQuestioned when the user
	''' confirms a cancel. It returns to NoImport either at the end of ImportData or on the cancel
	''' path in ImportTableExt. ImportTable's loops stop on NoImport, while ImportTableExt also
	''' treats CancelQuestioned as a stop.
	''' </summary>
	Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport


	Public Property GUID_Import As String
		Set(value As String)
			_GUID_Import = value.Trim
		End Set
		Get
			Return _GUID_Import
		End Get
	End Property
	Public Property GUID_User As String
		Set(value As String)
			_GUID_User = value.Trim
		End Set
		Get
			Return _GUID_User
		End Get
	End Property

	''' <summary>
	''' Also used by StartImport and the tblDaten branch of ImportTable as the maximum of the
	''' progress bar.
	''' </summary>
	Public ReadOnly Property NumToWork As Integer
		Get
			Return Me.ImportStat.NumToWork
		End Get
	End Property

	''' <summary>
	''' Runs the whole import synchronously and returns only when it is done. It returns Cancel
	''' without touching any state when a run is already active or when the database has no open OLE
	''' DB connection or transaction, because all writes go through that transaction. Once
	''' ImportData has run, the result is Successful even if the user cancelled part way; callers
	''' learn of a cancel through WorkCanceled.
	''' </summary>
	Public Function StartImport() As clsEnums.eImportResult
		If Me.WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel
		If Application.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel
		If Application.Database.OLEDBTransaction Is Nothing Then Return clsEnums.eImportResult.Cancel

		' A blank user name or password stops the run before any server call. The messages are
		' shown in German with the application title.
		If Properties.Username.Trim = "" Then
			MessageBox.Show("Es ist kein Benutzername festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return clsEnums.eImportResult.Cancel
		End If
		If Properties.Password.Trim = "" Then
			MessageBox.Show("Es ist kein Kennwort festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return clsEnums.eImportResult.Cancel
		End If
		' The user name is trimmed, but the password is passed on exactly as it was entered.
		_CloudService.Username = properties.Username.Trim
		_CloudService.Password = properties.Password

		With _CloudService
			Dim sError As String = ""
			' A CheckLoginData result below 1 counts as a failed login. The text it writes into
			' sError is not shown to the user.
			If .CheckLoginData(sError) < 1 Then
				MessageBox.Show("Es sind keine gültigen Zugangsdaten festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Return clsEnums.eImportResult.Cancel
			End If
		End With
		' A valid login alone is not enough; the account must also have download rights, or the
		' run stops here.
		If _CloudService.CanDownloadData = False Then
			MessageBox.Show("Sie besitzen keine Berechtigung, Daten vom Portal cloud.example herunterzuladen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return clsEnums.eImportResult.Cancel
		End If

		' The window is widened so that the bounds are included. A start of 2020-05-01 00:00:00
		' becomes 2020-04-30 23:59:59. Without a start the window begins at 1753-01-01, the
		' smallest value of a SQL Server datetime.
		If properties.StartDatum.HasValue Then
			properties.StartDatum = DateAdd(DateInterval.Second, -1, properties.StartDatum.Value)
		Else
			properties.StartDatum = New Date(1753, 1, 1, 0, 0, 0)
		End If
		' One day is added and then one second taken off, so a date-only end of 2020-05-31
		' 00:00:00 becomes 2020-05-31 23:59:59 and the whole last day is included. An end of 14:00
		' would become 13:59:59 on the next day. Without an end the window closes at the current
		' time.
		If properties.EndDatum.HasValue Then
			properties.EndDatum = DateAdd(DateInterval.Day, 1, properties.EndDatum.Value)
			properties.EndDatum = DateAdd(DateInterval.Second, -1, properties.EndDatum.Value)
		Else
			properties.EndDatum = Now
		End If


		Me.ImportErrors.Clear()
		' The counters belong to this run, so MaxItems and the results do not count an earlier run.
		_Counter_Inserted.Clear()
		_Counter_Updated.Clear()
		_Counter_IsLocked.Clear()
		_Counter_Skipped_Update.Clear()
		_Counter_Deleted.Clear()
		' Only rows with both flags at 0 are counted, the same filter the tblDaten paging uses.
		' With 12000 matching rows and MaxItems 5000, NumToWork becomes 5000. MaxItems 0 or less
		' means no cap.
		Me.ImportStat.NumToWork = _CloudService.GetNumItemsByDatum(properties.StartDatum.Value, properties.EndDatum.Value, "Flag_Deleted=0 AND Flag_Trash=0")
		Me.ImportStat.NumDone = 0
		If properties.MaxItems > 0 Then
			If Me.ImportStat.NumToWork > properties.MaxItems Then Me.ImportStat.NumToWork = properties.MaxItems
		End If
		' The form is shown modeless over the main window. DoEvents lets it paint before the long
		' synchronous work begins.
		If Me.ShowProgress Then
			_Progress = New frmProgress(False)
			With _Progress
				.AllowCancel = True
				.Title = Application.Version.AppTitle
				.MinValue = 0
				.MaxValue = Me.NumToWork
				.Value = 0
				.Increment = 1
				.InfoText = ""
				.Show(Application.System.MainWindow)
				.Refresh()
			End With
			System.Windows.Forms.Application.DoEvents()
		End If

		' Fresh queues for every run, so GUIDs queued by an earlier or cancelled run are never
		' imported again.
		_GUID_Beobachter = New List(Of String)
		_GUID_Orte = New List(Of String)
		_GUID_Regionen = New List(Of String)
		_GUID_Files = New List(Of String)
		_GUID_Atlas = New List(Of String)
		_GUID_Sammlung = New List(Of String)
		_GUID_Herkunft = New List(Of String)
		_GUID_Datenbankherkunft = New List(Of String)
		_GUID_Aufnahme = New List(Of String)
		_GUID_Daten = New List(Of String)
		_GUID_Literatur = New List(Of String)
		_GUID_MonitoringDaten = New List(Of String)

		' The Changed flags are copied one to one from Properties; how they are used is up to
		' clsCloudFunctions.
		CloudFunctions.ChangedAtlas = properties.ChangedAtlas
		CloudFunctions.ChangedAufnahmen = properties.ChangedAufnahmen
		CloudFunctions.ChangedBeobachter = properties.ChangedBeobachter
		CloudFunctions.ChangedBeobachtungen = properties.ChangedBeobachtungen
		CloudFunctions.ChangedHerkunft = properties.ChangedHerkunft
		CloudFunctions.ChangedLiteratur = properties.ChangedLiteratur
		CloudFunctions.ChangedOrte = properties.ChangedOrte
		CloudFunctions.ChangedRegionen = properties.ChangedRegionen
		CloudFunctions.ChangedSammlung = properties.ChangedSammlung

		CloudFunctions.GUID_Import = Me.GUID_Import

		' Runs all tables on the calling thread. The return value below does not depend on how the
		' import ended.
		ImportData()
		Return clsEnums.eImportResult.Successful
	End Function
	''' <summary>
	''' Lets a caller close the form from outside. When no form exists, only the field is cleared.
	''' </summary>
	Public Sub CloseProgress()
		If Not _Progress Is Nothing Then
			_Progress.CloseProgress()
			_Progress.Dispose()
		End If
		_Progress = Nothing
	End Sub

	''' <summary>
	''' Marks the run as active, so that ImportTable does not return at once, and then imports all
	''' tables. If WorkState is still not NoImport afterwards, no cancel path ran: the state is
	''' reset and WorkDone is raised. After a cancel, ImportTableExt has already set NoImport and
	''' raised WorkCanceled, so WorkDone is skipped.
	''' </summary>
	Private Sub ImportData()
		WorkState = clsEnums.eImportState.InProgress

		ImportBeobachtungen()

		If WorkState <> clsEnums.eImportState.NoImport Then
			WorkState = clsEnums.eImportState.NoImport
			_Progress?.CloseProgress()
			RaiseEvent WorkDone()
		End If
		' Runs on both paths, so the form is closed and disposed whether the run finished or was
		' cancelled.
		_Progress?.CloseProgress()
		_Progress?.Dispose()
		_Progress = Nothing
	End Sub
	'-----------------------------------------------------------------------------------------------------
	Private Sub ImportBeobachtungen()
		ImportTable(clsCloudTables.eCloudTables.tblDaten)	'--hier werden auch die zugehörigen Datensätze in Atlas, Sammlung, Herkunft, Beobachter und Geometrie in die IDs-Listen eingetragen
		ImportTable(clsCloudTables.eCloudTables.tblAtlas)
		ImportTable(clsCloudTables.eCloudTables.tblHerkunft)
		ImportTable(clsCloudTables.eCloudTables.tblSammlung)
		ImportTable(clsCloudTables.eCloudTables.tblDatenbankHerkunft)
		ImportTable(clsCloudTables.eCloudTables.tblMonitoringDaten)
		ImportTable(clsCloudTables.eCloudTables.tblAufnahme)
		ImportTable(clsCloudTables.eCloudTables.tblGeometrie)
		ImportTable(clsCloudTables.eCloudTables.tblRegionen)
		ImportTable(clsCloudTables.eCloudTables.tblBeobachter)
		ImportTable(clsCloudTables.eCloudTables.tblFiles)
		ImportTable(clsCloudTables.eCloudTables.tblLiteratur)
	End Sub
	'-----------------------------------------------------------------------------------------------------
	Private Sub ImportTable(ByVal nTable As clsCloudTables.eCloudTables)
		Dim oCloudTable As clsCloudTable
		Dim oTables As clsTables
		Dim MemoFields_Main As List(Of String)

		Dim oDatasetData As DataSet = Nothing
		Dim oDatasetID As DataSet = Nothing

		Dim sbIDs As New System.Text.StringBuilder
		Dim sCondition As String = ""
		Dim LastDatum As Date? = Nothing


		' After a cancel, this table and all later tables are skipped.
		If WorkState = clsEnums.eImportState.NoImport Then Exit Sub

		oTables = New clsTables
		oCloudTable = New clsCloudTable(Application, nTable)
		' The memo field list comes from the local table definition with the same name as the
		' cloud table.
		MemoFields_Main = oTables.TableByName(oCloudTable.TableName).MemoFields_Upper

		'----------------------------------------------------
		If nTable = clsCloudTables.eCloudTables.tblDaten Then
			If _Progress IsNot Nothing Then
				_Progress.Value = 0
				_Progress.MaxValue = NumToWork
				_Progress.InfoText = "Importiere Tabelle: tblDaten... Bitte warten..."
				_Progress.Refresh()
			End If

			' Date paging. Each pass asks for rows from LastDatum to EndDatum; how many rows one
			' call returns is up to the service. LastDatum moves to the newest Datum in the batch,
			' loses its fractional seconds and gains one second. For example, a newest row at
			' 10:15:30.400 gives 10:15:30 and then 10:15:31 as the next start. The loop ends on a
			' Nothing or empty batch, when MaxItems is reached, or on a cancel.
			LastDatum = properties.StartDatum.Value
			While 1 = 1
				oDatasetData = _CloudService.DatenFromServerByDatum(LastDatum.Value, properties.EndDatum, "Flag_Deleted=0 AND Flag_Trash=0")
				If oDatasetData Is Nothing Then Exit While
				If oDatasetData.Tables(0).Rows.Count = 0 Then Exit While

				' The loop runs backwards so that RemoveAt does not shift rows that are still to
				' be visited. The date is taken before the lock check, so locked rows still move
				' LastDatum forward; they are dropped from the batch and counted as locked instead
				' of being imported.
				For n As Integer = oDatasetData.Tables(0).Rows.Count - 1 To 0 Step -1
					If CDate(oDatasetData.Tables(0).Rows(n).Item("Datum")).Ticks > LastDatum.Value.Ticks Then LastDatum = CDate(oDatasetData.Tables(0).Rows(n).Item("Datum"))
					If Application.NetObjects.LockItems.Item_Locked(NZ(oDatasetData.Tables(0).Rows(n).Item("GUID_Daten"), "").ToString) Then
						oDatasetData.Tables(0).Rows.RemoveAt(n)
						Me.Counter_Locked_Add(clsTables.eTables.tblDaten)
					End If
				Next
				LastDatum = New Date(LastDatum.Value.Year, LastDatum.Value.Month, LastDatum.Value.Day, LastDatum.Value.Hour, LastDatum.Value.Minute, LastDatum.Value.Second)
				LastDatum = DateAdd(DateInterval.Second, 1, LastDatum.Value)
				ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)

				' The cap is checked only after a whole batch has been written, so inserts plus
				' updates can pass MaxItems by up to one batch.
				If properties.MaxItems > 0 Then
					If Me.Counter_Inserted(clsTables.eTables.tblDaten) + Me.Counter_Updated(clsTables.eTables.tblDaten) >= properties.MaxItems Then Exit While
				End If
				If WorkState = clsEnums.eImportState.NoImport Then Exit While
			End While

		Else
			' Every other table drains its GUID queue batch by batch. GUIDs queued while a batch
			' is written, such as parent places or parent regions, are picked up by later passes
			' of the same loop.
			Select Case nTable
				Case clsCloudTables.eCloudTables.tblAtlas
					If _GUID_Atlas.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Atlas.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblAtlas... Bitte warten..."
						_Progress.Refresh()
					End If

					' One pass takes GUIDs from the end of the queue, formats each for SQL Server
					' and joins them with commas into an IN list. It first asks the server for the
					' matching IDs, then for the full rows by those IDs, and passes the rows to
					' ImportTableExt.
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Atlas.Count = 0 Then Exit While
						For n As Integer = _GUID_Atlas.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_Atlas(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_Atlas.RemoveAt(n)
							' The length is checked after appending, so the last GUID added pushes
							' the list just past 4000 characters and the rest waits for the next
							' pass.
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"
						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						' Each GUID leaves the queue as soon as it is appended. A batch with no
						' IDs on the server is therefore dropped and never asked for again.
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")
						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				Case clsCloudTables.eCloudTables.tblSammlung
					If _GUID_Sammlung.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Sammlung.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblSammlung... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Sammlung.Count = 0 Then Exit While
						For n As Integer = _GUID_Sammlung.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_Sammlung(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_Sammlung.RemoveAt(n)
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"
						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")
						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				Case clsCloudTables.eCloudTables.tblHerkunft
					If _GUID_Herkunft.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Herkunft.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblHerkunft... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Herkunft.Count = 0 Then Exit While
						For n As Integer = _GUID_Herkunft.Count - 1 To 0 Step -1
							' A locked GUID is counted and is neither requested nor removed from
							' the queue. When only locked GUIDs are left, the joined list is empty
							' and the loop ends at the blank check.
							If Application.NetObjects.LockItems.Item_Locked(_GUID_Herkunft(n)) Then
								Me.Counter_Locked_Add(clsTables.eTables.tblHerkunft)
							Else
								If sbIDs.Length > 0 Then sbIDs.Append(",")
								sbIDs.Append(FormatGUID(_GUID_Herkunft(n), Enums.eDBMS.eSQLServer, ",", True))
								_GUID_Herkunft.RemoveAt(n)
								If sbIDs.Length > 4000 Then Exit For
							End If
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"
						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")
						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				Case clsCloudTables.eCloudTables.tblDatenbankHerkunft
					If _GUID_Datenbankherkunft.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Datenbankherkunft.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblDatenbankherkunft... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Datenbankherkunft.Count = 0 Then Exit While
						For n As Integer = _GUID_Datenbankherkunft.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_Datenbankherkunft(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_Datenbankherkunft.RemoveAt(n)
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"
						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")
						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				Case clsCloudTables.eCloudTables.tblMonitoringDaten
					If _GUID_MonitoringDaten.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_MonitoringDaten.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblMonitoringDaten... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_MonitoringDaten.Count = 0 Then Exit While
						For n As Integer = _GUID_MonitoringDaten.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_MonitoringDaten(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_MonitoringDaten.RemoveAt(n)
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						' Unlike the other branches, the field name in this condition is written
						' out as GUID_MonitoringDaten and not taken from
						' oCloudTable.GUID_FieldName.
						sCondition = "GUID_MonitoringDaten IN (" & sbIDs.ToString & ")"
						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")
						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				Case clsCloudTables.eCloudTables.tblAufnahme
					If _GUID_Aufnahme.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Aufnahme.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblAufnahme... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Aufnahme.Count = 0 Then Exit While
						For n As Integer = _GUID_Aufnahme.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_Aufnahme(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_Aufnahme.RemoveAt(n)
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"

						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")

						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				Case clsCloudTables.eCloudTables.tblGeometrie
					' This queue is filled from tblDaten and tblHerkunft rows. It also grows while
					' geometry rows are written, because GetDatasetIDs queues each new GUID_Parent
					' and raises the progress maximum to match.
					If _GUID_Orte.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Orte.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblGeometrie... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Orte.Count = 0 Then Exit While
						For n As Integer = _GUID_Orte.Count - 1 To 0 Step -1
							' Locked GUIDs are counted and skipped the same way as in the
							' tblHerkunft branch.
							If Application.NetObjects.LockItems.Item_Locked(_GUID_Orte(n)) Then
								Me.Counter_Locked_Add(clsTables.eTables.tblHerkunft)
							Else
								If sbIDs.Length > 0 Then sbIDs.Append(",")
								sbIDs.Append(FormatGUID(_GUID_Orte(n), Enums.eDBMS.eSQLServer, ",", True))
								_GUID_Orte.RemoveAt(n)
								If sbIDs.Length > 4000 Then Exit For
							End If
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"

						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")

						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				' Filled by the tblGeometrieRegionMapping rows read as a dependent table of
				' tblGeometrie and by the parent regions found while this loop runs.
				Case clsCloudTables.eCloudTables.tblRegionen
					If _GUID_Regionen.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Regionen.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblRegionen... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Regionen.Count = 0 Then Exit While
						For n As Integer = _GUID_Regionen.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_Regionen(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_Regionen.RemoveAt(n)
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"

						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")

						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				' Collects person GUIDs from tblDaten, tblGeometrie and tblRegionen rows, so it
				' must run after all three.
				Case clsCloudTables.eCloudTables.tblBeobachter
					If _GUID_Beobachter.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Beobachter.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblBeobachter... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Beobachter.Count = 0 Then Exit While
						For n As Integer = _GUID_Beobachter.Count - 1 To 0 Step -1
							If Application.NetObjects.LockItems.Item_Locked(_GUID_Beobachter(n)) Then
								Me.Counter_Locked_Add(clsTables.eTables.tblHerkunft)
							Else
								If sbIDs.Length > 0 Then sbIDs.Append(",")
								sbIDs.Append(FormatGUID(_GUID_Beobachter(n), Enums.eDBMS.eSQLServer, ",", True))
								_GUID_Beobachter.RemoveAt(n)
								If sbIDs.Length > 4000 Then Exit For
							End If
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"

						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")

						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				' Filled only by the file mapping queries that ImportTableExt runs after tblDaten
				' and tblGeometrie batches.
				Case clsCloudTables.eCloudTables.tblFiles
					If _GUID_Files.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Files.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblFiles... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Files.Count = 0 Then Exit While
						For n As Integer = _GUID_Files.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_Files(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_Files.RemoveAt(n)
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"

						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")

						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

				' Filled by the literature mapping queries run after tblDaten batches, for both
				' tblDaten and tblArten parents.
				Case clsCloudTables.eCloudTables.tblLiteratur
					If _GUID_Literatur.Count = 0 Then Exit Sub
					If _Progress IsNot Nothing Then
						_Progress.Value = 0
						_Progress.MaxValue = _GUID_Literatur.Count
						_Progress.InfoText = "Verarbeite Tabelle: tblLiteratur... Bitte warten..."
						_Progress.Refresh()
					End If
					While 1 = 1
						sbIDs.Clear()
						If _GUID_Literatur.Count = 0 Then Exit While
						For n As Integer = _GUID_Literatur.Count - 1 To 0 Step -1
							If sbIDs.Length > 0 Then sbIDs.Append(",")
							sbIDs.Append(FormatGUID(_GUID_Literatur(n), Enums.eDBMS.eSQLServer, ",", True))
							_GUID_Literatur.RemoveAt(n)
							If sbIDs.Length > 4000 Then Exit For
						Next
						If sbIDs.ToString.Trim = "" Then Exit While
						sCondition = oCloudTable.GUID_FieldName & " IN (" & sbIDs.ToString & ")"

						oDatasetID = _CloudService.DatenFromServerIDsByQuery(sCondition, oCloudTable.TableName, oCloudTable.ID_FieldName)
						If oDatasetID Is Nothing Then Continue While
						If oDatasetID.Tables(0).Rows.Count = 0 Then Continue While
						oDatasetData = _CloudService.DatenFromServerByIDs(oDatasetID, oCloudTable.TableName, oCloudTable.ID_FieldName, "")

						ImportTableExt(oCloudTable, MemoFields_Main, oDatasetData, oTables)
						If WorkState = clsEnums.eImportState.NoImport Then Exit While
					End While

			End Select
		End If
	End Sub
	'-----------------------------------------------------------------------------------------------------
	Private Sub ImportTableExt(ByVal oCloudTable As clsCloudTable, ByVal MemoFields_Main As List(Of String), ByVal oDatasetData As DataSet, ByVal oTables As clsTables)
		Dim oDatasetID As DataSet = Nothing
		Dim oDatasetDO As DataSet = Nothing
		Dim oDatasetDataMapping As DataSet = Nothing
		Dim MemoFields As List(Of String)
		Dim Counter As Integer = 0

		' DatenFromServerByIDs can return Nothing, and such a batch is ignored.
		If oDatasetData Is Nothing Then Exit Sub

		'--die ids in das dataset eintragen
		oDatasetID = GetDatasetIDs(oCloudTable.CloudTable, oDatasetData, oCloudTable.ID_FieldName)

		' The same call is made before and after the writes, with the shared connection, timeout
		' and transaction.
		Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

		If CloudFunctions.DownloadDataFromCloudCompleted(oDatasetData, oDatasetID, oCloudTable, MemoFields_Main) = True Then
			' Without IDs there is nothing to look up dependents or mappings for.
			If oDatasetID.Tables(0).Rows.Count = 0 Then Exit Sub
			If _Progress IsNot Nothing Then
				_Progress.IsShowFooterText = True
				_Progress.FooterText = "Verarbeite abhängige Daten..."
				_Progress.Refresh()
			End If

			' For each dependent table, rows linked to the ID set through the parent GUID field
			' are requested again and again. The loop ends when a request returns Nothing or no
			' rows, or when DownloadDataFromCloudDependentCompleted reports True. It also ends
			' after 11 requests: Counter reaches 11 after the eleventh incomplete pass, which is
			' the first value above 10.
			If oCloudTable.CloudDependentTables.Count > 0 Then
				For n As Integer = 0 To oCloudTable.CloudDependentTables.Count - 1
					Counter = 0
					MemoFields = oTables.TableByName(oCloudTable.CloudDependentTables(n).TableName).MemoFields_Upper
					While 1 = 1
						' Checked before every request. CancelQuestioned is turned into NoImport
						' here, which stops ImportTable's loops and makes ImportData skip
						' WorkDone. The form is closed and WorkCanceled is raised once.
						Select Case WorkState
							Case clsEnums.eImportState.NoImport, clsEnums.eImportState.CancelQuestioned
								WorkState = clsEnums.eImportState.NoImport
								_Progress?.CloseProgress()
								_Progress?.Dispose()
								_Progress = Nothing
								RaiseEvent WorkCanceled()
								Exit Sub
						End Select

						oDatasetDO = _CloudService.DatenFromServerDependent(oDatasetID, oCloudTable.TableName, oCloudTable.CloudDependentTables(n).TableName, oCloudTable.ID_FieldName, oCloudTable.CloudDependentTables(n).Parent_GUID_FieldName)
						If oDatasetDO Is Nothing Then Exit While
						If oDatasetDO.Tables(0).Rows.Count = 0 Then Exit While
						' This overload queues the region GUIDs found in region mapping rows; for
						' every other dependent table it does nothing.
						GetDatasetIDs(oCloudTable.CloudDependentTables(n).CloudDependentTable, oDatasetDO)

						If CloudFunctions.DownloadDataFromCloudDependentCompleted(oDatasetDO, oCloudTable.CloudDependentTables(n), MemoFields, False) = True Then Exit While

						Counter += 1
						If Counter > 10 Then Exit While
					End While
				Next n
			End If
			' A second cancel check, before the mapping queries start.
			Select Case WorkState
				Case clsEnums.eImportState.NoImport, clsEnums.eImportState.CancelQuestioned
					WorkState = clsEnums.eImportState.NoImport
					_Progress?.CloseProgress()
					_Progress?.Dispose()
					_Progress = Nothing
					RaiseEvent WorkCanceled()
					Exit Sub
			End Select

			'----jetzt die GUIDs der Mappings, Attachments usw. hinzufügen
			Select Case oCloudTable.CloudTable
				' For observation batches, the GUIDs of mapped files, literature linked to
				' tblDaten or tblArten, and monitoring data are queued. Those queues are drained
				' later in ImportBeobachtungen.
				Case clsCloudTables.eCloudTables.tblDaten
					oDatasetDataMapping = _CloudService.GetMappingParents(oDatasetID, "ID_Daten", "tblFilesMapping", "tblDaten")
					If oDatasetDataMapping IsNot Nothing Then
						For Each oRow As DataRow In oDatasetDataMapping.Tables(0).Rows
							AddGUID(_GUID_Files, NZ(oRow.Item("GUID_File"), "").ToString)
						Next
					End If

					oDatasetDataMapping = _CloudService.GetMappingParents(oDatasetID, "ID_Daten", "tblLiteraturMapping", "tblDaten")
					If oDatasetDataMapping IsNot Nothing Then
						For Each oRow As DataRow In oDatasetDataMapping.Tables(0).Rows
							AddGUID(_GUID_Literatur, NZ(oRow.Item("GUID_Literatur"), "").ToString)
						Next
					End If
					oDatasetDataMapping = _CloudService.GetMappingParents(oDatasetID, "ID_Daten", "tblLiteraturMapping", "tblArten")
					If oDatasetDataMapping IsNot Nothing Then
						For Each oRow As DataRow In oDatasetDataMapping.Tables(0).Rows
							AddGUID(_GUID_Literatur, NZ(oRow.Item("GUID_Literatur"), "").ToString)
						Next
					End If
					oDatasetDataMapping = _CloudService.GetMappingParents(oDatasetID, "ID_Daten", "tblMonitoringDaten", "tblDaten")
					If oDatasetDataMapping IsNot Nothing Then
						For Each oRow As DataRow In oDatasetDataMapping.Tables(0).Rows
							AddGUID(_GUID_MonitoringDaten, NZ(oRow.Item("GUID_MonitoringDaten"), "").ToString)
						Next
					End If

				' For geometry batches, the files mapped to geometry, timeline and journal parents
				' all go into the one file queue.
				Case clsCloudTables.eCloudTables.tblGeometrie
					oDatasetDataMapping = _CloudService.GetMappingParents(oDatasetID, "ID_Ort", "tblFilesMapping", "tblGeometrie")
					If oDatasetDataMapping IsNot Nothing Then
						For Each oRow As DataRow In oDatasetDataMapping.Tables(0).Rows
							AddGUID(_GUID_Files, NZ(oRow.Item("GUID_File"), "").ToString)
						Next
					End If
					oDatasetDataMapping = _CloudService.GetMappingParents(oDatasetID, "ID_Ort", "tblFilesMapping", "tblGeometrieTimeLine")
					If oDatasetDataMapping IsNot Nothing Then
						For Each oRow As DataRow In oDatasetDataMapping.Tables(0).Rows
							AddGUID(_GUID_Files, NZ(oRow.Item("GUID_File"), "").ToString)
						Next
					End If
					oDatasetDataMapping = _CloudService.GetMappingParents(oDatasetID, "ID_Ort", "tblFilesMapping", "tblGeometrieJournal")
					If oDatasetDataMapping IsNot Nothing Then
						For Each oRow As DataRow In oDatasetDataMapping.Tables(0).Rows
							AddGUID(_GUID_Files, NZ(oRow.Item("GUID_File"), "").ToString)
						Next
					End If

			End Select
			If _Progress IsNot Nothing Then
				_Progress.IsShowFooterText = False
				_Progress.Refresh()
			End If

			' Last cancel check for this batch.
			Select Case WorkState
				Case clsEnums.eImportState.NoImport, clsEnums.eImportState.CancelQuestioned
					WorkState = clsEnums.eImportState.NoImport
					_Progress?.CloseProgress()
					_Progress?.Dispose()
					_Progress = Nothing
					RaiseEvent WorkCanceled()
					Exit Sub
			End Select
		End If
		' Also runs when DownloadDataFromCloudCompleted returned False, but not after the early
		' exits for a cancel or an empty ID set.
		Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
	End Sub
	'-----------------------------------------------------------------------------------------------------
	Private Sub GetDatasetIDs(ByVal nTable As clsCloudTables.eCloudDependentTables, ByVal oDatasetData As DataSet)
		For Each oRow As DataRow In oDatasetData.Tables(0).Rows
			Select Case nTable

				Case clsCloudTables.eCloudDependentTables.tblGeometrieRegionMapping
					AddGUID(_GUID_Regionen, NZ(oRow.Item("GUID_Region"), "").ToString)

				Case Else

			End Select
		Next
	End Sub
	'-----------------------------------------------------------------------------------------------------
	Private Function GetDatasetIDs(ByVal nTable As clsCloudTables.eCloudTables, ByVal oDatasetData As DataSet, ByVal ID_FieldName As String) As DataSet
		Dim oDatasetID As New DataSet
		Dim oTable As New DataTable
		Dim oColumn As New DataColumn(ID_FieldName, System.Type.GetType("System.Int32"))
		Dim oRow2 As DataRow

		oTable.Columns.Add(oColumn)
		For Each oRow As DataRow In oDatasetData.Tables(0).Rows
			Select Case nTable
				Case clsCloudTables.eCloudTables.tblDaten
					AddGUID(_GUID_Daten, NZ(oRow.Item("GUID_Daten"), "").ToString)
					AddGUID(_GUID_Atlas, NZ(oRow.Item("GUID_Atlas"), "").ToString)
					AddGUID(_GUID_Sammlung, NZ(oRow.Item("GUID_Sammlung"), "").ToString)
					AddGUID(_GUID_Herkunft, NZ(oRow.Item("GUID_Herkunft"), "").ToString)
					AddGUID(_GUID_Orte, NZ(oRow.Item("GUID_Ort"), "").ToString)
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_Beobachter"), "").ToString)
					' The observer, the determiner and the checker all go into the one person
					' queue; AddGUID drops any repeats.
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_Bestimmer"), "").ToString)
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_GeprueftVon"), "").ToString)
					AddGUID(_GUID_Datenbankherkunft, NZ(oRow.Item("GUID_Datenbankherkunft"), "").ToString)
					' The GUID_Group of an observation is queued for the tblAufnahme import.
					AddGUID(_GUID_Aufnahme, NZ(oRow.Item("GUID_Group"), "").ToString)
				Case clsCloudTables.eCloudTables.tblDatenbankHerkunft
					'--nix machen, denn Datenbankherkunft ist -außer bei der Publikations-DB- immer die eigene
				Case clsCloudTables.eCloudTables.tblHerkunft
					AddGUID(_GUID_Orte, NZ(oRow.Item("GUID_Ort"), "").ToString)
				Case clsCloudTables.eCloudTables.tblGeometrie
					' The progress maximum grows only when the parent GUID is new, so the bar
					' total follows the queue as it grows during the loop.
					If AddGUID(_GUID_Orte, NZ(oRow.Item("GUID_Parent"), "").ToString) Then
						If _Progress IsNot Nothing Then
							_Progress.MaxValue = _Progress.MaxValue + 1
						End If
					End If
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_Betreuer"), "").ToString)
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_Paechter"), "").ToString)
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_Eigentuemer"), "").ToString)
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_Bearbeiter"), "").ToString)
				Case clsCloudTables.eCloudTables.tblRegionen
					If AddGUID(_GUID_Regionen, NZ(oRow.Item("GUID_Parent"), "").ToString) Then
						If _Progress IsNot Nothing Then
							_Progress.MaxValue = _Progress.MaxValue + 1
						End If
					End If
					AddGUID(_GUID_Beobachter, NZ(oRow.Item("GUID_Zentrale"), "").ToString)
				Case clsCloudTables.eCloudTables.tblMonitoringDaten
					'--nix machen, denn MonitoringDaten sind komplett autark
			End Select

			' The ID is copied for every row, including tables whose case above queues nothing.
			oRow2 = oTable.NewRow
			oRow2.Item(ID_FieldName) = oRow.Item(ID_FieldName)
			oTable.Rows.Add(oRow2)
		Next

		oDatasetID.Tables.Add(oTable)

		Return oDatasetID
	End Function
	''' <summary>
	''' Numbers below 1 are ignored. A table seen for the first time starts at Number. The other
	''' four *_Add methods below follow the same rule for their own counters.
	''' </summary>
	Public Sub Counter_Updated_Add(ByVal oTable As clsTables.eTables, Optional ByVal Number As Integer = 1)
		If Number < 1 Then Exit Sub
		If _Counter_Updated.ContainsKey(oTable) Then
			_Counter_Updated(oTable) += Number
		Else
			_Counter_Updated(oTable) = Number
		End If
	End Sub
	Public Sub Counter_Skipped_Update_Add(ByVal oTable As clsTables.eTables, Optional ByVal Number As Integer = 1)
		If Number < 1 Then Exit Sub
		If _Counter_Skipped_Update.ContainsKey(oTable) Then
			_Counter_Skipped_Update(oTable) += Number
		Else
			_Counter_Skipped_Update(oTable) = Number
		End If
	End Sub
	Public Sub Counter_Deleted_Add(ByVal oTable As clsTables.eTables, Optional ByVal Number As Integer = 1)
		If Number < 1 Then Exit Sub
		If _Counter_Deleted.ContainsKey(oTable) Then
			_Counter_Deleted(oTable) += Number
		Else
			_Counter_Deleted(oTable) = Number
		End If
	End Sub
	Public Sub Counter_Inserted_Add(ByVal oTable As clsTables.eTables, Optional ByVal Number As Integer = 1)
		If Number < 1 Then Exit Sub
		If _Counter_Inserted.ContainsKey(oTable) Then
			_Counter_Inserted(oTable) += Number
		Else
			_Counter_Inserted(oTable) = Number
		End If
	End Sub
	Public Sub Counter_Locked_Add(ByVal oTable As clsTables.eTables, Optional ByVal Number As Integer = 1)
		If Number < 1 Then Exit Sub
		If _Counter_IsLocked.ContainsKey(oTable) Then
			_Counter_IsLocked(oTable) += Number
		Else
			_Counter_IsLocked(oTable) = Number
		End If
	End Sub
	''' <summary>
	''' A blank GUID is ignored. The GUID is normalized with FormatGUID_Std before the duplicate
	''' check, and that normalized form is what gets stored. It goes in at index 0 because
	''' ImportTable takes GUIDs from the end. The result is True only when the GUID was new, which
	''' GetDatasetIDs uses to raise the progress maximum.
	''' </summary>
	Private Function AddGUID(ByRef oList As List(Of String), ByVal oGUID As String) As Boolean
		If oGUID.Trim = "" Then Return False
		oGUID = FormatGUID_Std(oGUID)
		If oList.Contains(oGUID) Then Return False
		oList.Insert(0, oGUID)
		Return True
	End Function
	'-----------------------------------------------------------------------------------------------------
	Public Sub New(ByVal Application As clsApplication)
		Me.Application = Application
		_CloudService = New clsCloudService(Me.Application)
		With _CloudService
			.IsForSync = False
			.IsQueryLogin = False
			.IsCheckWebConnection = True
		End With
	End Sub
	'-----------------------------------------------------------------------------------------------------
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then WorkState = clsEnums.eImportState.CancelQuestioned
	End Sub

	''' <summary>
	''' Maps the cloud table enum to the local table enum and counts the insert. Tables not listed,
	''' such as tblAufnahme and tblDatenbankHerkunft, are not counted, but every event still
	''' advances the progress bar by one step.
	''' </summary>
	Private Sub CloudFunctions_InsertItem(nTable As clsCloudTables.eCloudTables, sGUID As String) Handles _CloudFunctions.InsertItem
		Select Case nTable
			Case clsCloudTables.eCloudTables.tblDaten
				Me.Counter_Inserted_Add(clsTables.eTables.tblDaten)
			Case clsCloudTables.eCloudTables.tblBeobachter
				Me.Counter_Inserted_Add(clsTables.eTables.tblBeobachter)
			Case clsCloudTables.eCloudTables.tblGeometrie
				Me.Counter_Inserted_Add(clsTables.eTables.tblGeometrie)
			Case clsCloudTables.eCloudTables.tblHerkunft
				Me.Counter_Inserted_Add(clsTables.eTables.tblHerkunft)
			Case clsCloudTables.eCloudTables.tblSammlung
				Me.Counter_Inserted_Add(clsTables.eTables.tblSammlung)
			Case clsCloudTables.eCloudTables.tblAtlas
				Me.Counter_Inserted_Add(clsTables.eTables.tblAtlas)
			Case clsCloudTables.eCloudTables.tblRegionen
				Me.Counter_Inserted_Add(clsTables.eTables.tblRegionen)
			Case clsCloudTables.eCloudTables.tblMonitoringDaten
				Me.Counter_Inserted_Add(clsTables.eTables.tblMonitoringDaten)
			Case clsCloudTables.eCloudTables.tblFiles
				Me.Counter_Inserted_Add(clsTables.eTables.tblFiles)
			Case clsCloudTables.eCloudTables.tblLiteratur
				Me.Counter_Inserted_Add(clsTables.eTables.tblLiteratur)
		End Select
		If Me._Progress IsNot Nothing Then _Progress?.PerformStep()
	End Sub

	''' <summary>
	''' Same mapping as for inserts, but it counts updates; unlisted tables still advance the bar.
	''' </summary>
	Private Sub CloudFunctions_UpdateItem(nTable As clsCloudTables.eCloudTables, sGUID As String) Handles _CloudFunctions.UpdateItem
		Select Case nTable
			Case clsCloudTables.eCloudTables.tblDaten
				Me.Counter_Updated_Add(clsTables.eTables.tblDaten)
			Case clsCloudTables.eCloudTables.tblBeobachter
				Me.Counter_Updated_Add(clsTables.eTables.tblBeobachter)
			Case clsCloudTables.eCloudTables.tblGeometrie
				Me.Counter_Updated_Add(clsTables.eTables.tblGeometrie)
			Case clsCloudTables.eCloudTables.tblHerkunft
				Me.Counter_Updated_Add(clsTables.eTables.tblHerkunft)
			Case clsCloudTables.eCloudTables.tblSammlung
				Me.Counter_Updated_Add(clsTables.eTables.tblSammlung)
			Case clsCloudTables.eCloudTables.tblAtlas
				Me.Counter_Updated_Add(clsTables.eTables.tblAtlas)
			Case clsCloudTables.eCloudTables.tblRegionen
				Me.Counter_Updated_Add(clsTables.eTables.tblRegionen)
			Case clsCloudTables.eCloudTables.tblMonitoringDaten
				Me.Counter_Updated_Add(clsTables.eTables.tblMonitoringDaten)
			Case clsCloudTables.eCloudTables.tblFiles
				Me.Counter_Updated_Add(clsTables.eTables.tblFiles)
			Case clsCloudTables.eCloudTables.tblLiteratur
				Me.Counter_Updated_Add(clsTables.eTables.tblLiteratur)
		End Select
		If Me._Progress IsNot Nothing Then _Progress?.PerformStep()
	End Sub

	''' <summary>
	''' Handles DeletedItem with the same table mapping. Each event adds one to the delete counter
	''' and advances the bar by one step.
	''' </summary>
	Private Sub CloudFunctions_AllreadyDeleted(nTable As clsCloudTables.eCloudTables, sGUID As String) Handles _CloudFunctions.DeletedItem
		Select Case nTable
			Case clsCloudTables.eCloudTables.tblDaten
				Me.Counter_Deleted_Add(clsTables.eTables.tblDaten)
			Case clsCloudTables.eCloudTables.tblBeobachter
				Me.Counter_Deleted_Add(clsTables.eTables.tblBeobachter)
			Case clsCloudTables.eCloudTables.tblGeometrie
				Me.Counter_Deleted_Add(clsTables.eTables.tblGeometrie)
			Case clsCloudTables.eCloudTables.tblHerkunft
				Me.Counter_Deleted_Add(clsTables.eTables.tblHerkunft)
			Case clsCloudTables.eCloudTables.tblSammlung
				Me.Counter_Deleted_Add(clsTables.eTables.tblSammlung)
			Case clsCloudTables.eCloudTables.tblAtlas
				Me.Counter_Deleted_Add(clsTables.eTables.tblAtlas)
			Case clsCloudTables.eCloudTables.tblRegionen
				Me.Counter_Deleted_Add(clsTables.eTables.tblRegionen)
			Case clsCloudTables.eCloudTables.tblMonitoringDaten
				Me.Counter_Deleted_Add(clsTables.eTables.tblMonitoringDaten)
			Case clsCloudTables.eCloudTables.tblFiles
				Me.Counter_Deleted_Add(clsTables.eTables.tblFiles)
			Case clsCloudTables.eCloudTables.tblLiteratur
				Me.Counter_Deleted_Add(clsTables.eTables.tblLiteratur)
		End Select
		If Me._Progress IsNot Nothing Then _Progress?.PerformStep()
	End Sub

	''' <summary>
	''' Same table mapping for updates that CloudFunctions skipped. Skipped items also advance the
	''' bar, so it tracks all handled items and not only the written ones.
	''' </summary>
	Private Sub CloudFunctions_SkipUpdateItem(nTable As clsCloudTables.eCloudTables, sGUID As String) Handles _CloudFunctions.SkipUpdateItem
		Select Case nTable
			Case clsCloudTables.eCloudTables.tblDaten
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblDaten)
			Case clsCloudTables.eCloudTables.tblBeobachter
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblBeobachter)
			Case clsCloudTables.eCloudTables.tblGeometrie
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblGeometrie)
			Case clsCloudTables.eCloudTables.tblHerkunft
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblHerkunft)
			Case clsCloudTables.eCloudTables.tblSammlung
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblSammlung)
			Case clsCloudTables.eCloudTables.tblAtlas
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblAtlas)
			Case clsCloudTables.eCloudTables.tblRegionen
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblRegionen)
			Case clsCloudTables.eCloudTables.tblMonitoringDaten
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblMonitoringDaten)
			Case clsCloudTables.eCloudTables.tblFiles
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblFiles)
			Case clsCloudTables.eCloudTables.tblLiteratur
				Me.Counter_Skipped_Update_Add(clsTables.eTables.tblLiteratur)
		End Select
		If Me._Progress IsNot Nothing Then _Progress?.PerformStep()
	End Sub
End Class
