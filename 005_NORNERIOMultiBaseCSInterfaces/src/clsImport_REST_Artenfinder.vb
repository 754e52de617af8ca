' Imports species observations from the Artenfinder REST service into the application database,
' working inside the database's open OLEDB transaction. StartImport checks the run state,
' connection, transaction and login, resets the per-run state, fetches the observation list and
' hands it to ImportData. ImportData loads the known record, trash and deleted GUID lists, then
' runs ImportBeobachtungen, which walks the observations in order. For each one it applies the
' filters, fills in mapped codes, observers and place names, and then either rewrites an existing
' clsBeobachtung or passes a new record to clsMultiImport. WorkState, the shared progress form and
' the lookup dictionaries tie these steps together, and a cancel from the progress form takes
' effect between records.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Rest
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


''' <summary>
''' Handles one import run at a time: StartImport goes ahead only while WorkState is NoImport. The
''' caches and counters below belong to the instance, so reusing one instance shares them across
''' runs, except the ones StartImport clears.
''' </summary>
Public Class clsImport_REST_Artenfinder

	Dim _REST As NORNERIO.MultiBaseCS.BaseClasses.clsREST_Artenfinder = Nothing
	Dim _MultiImport As NORNERIO.MultiBaseCS.BaseClasses.clsMultiImport = Nothing
	Dim _Mapping As clsMapping = Nothing
	''' <summary>
	''' Place names keyed by the rounded coordinate string built in ImportBeobachtungen. Only
	''' non-empty names are stored, so a coordinate that gave no name is looked up again the next
	''' time it appears. Cleared by each StartImport.
	''' </summary>
	Dim _Mapping_Ortsbezeichnung As New Dictionary(Of String, String)
	''' <summary>
	''' Species IDs keyed by the observation's art value as text, or by its lowercased scientific or
	''' German name. StartImport does not clear this dictionary, so species resolved in one run are
	''' reused by later runs of the same instance.
	''' </summary>
	Dim _Mapping_Arten_Found As New Dictionary(Of String, Integer)
	''' <summary>
	''' Observer GUIDs keyed by the trimmed, lowercased raw name given to GetGUID_Beobachter, so
	''' names that differ only in case or outer spaces share one entry.
	''' </summary>
	Dim _Mapping_Beobachter_Founded As New Dictionary(Of String, String)
	Dim _GUID_User As String = ""
	Dim _GUID_Import As String = ""
	''' <summary>
	''' Created by StartImport only when ShowProgress is set, and every use tests it for Nothing
	''' first. Its CancelClicked event is the only way a cancel is started.
	''' </summary>
	Dim WithEvents _Progress As frmProgress
	''' <summary>
	''' Skip counters exposed through the read-only properties below; StartImport resets them and
	''' ImportBeobachtungen increases them.
	''' </summary>
	Dim _CountNoImport_NoCoords As Integer = 0
	Dim _CountNoImport_NoArt As Integer = 0
	Dim _CountNoImport_NoProtectedArt As Integer = 0

	''' <summary>
	''' Observations returned by REST.GetBeobachtungen for the current run. A Nothing result ends
	''' the run in StartImport before ImportData is reached.
	''' </summary>
	Private _List_Beobachtungen As List(Of clsREST_Artenfinder_Beobachtung)

	''' <summary>
	''' Normalised GUID lists loaded by ImportData before the loop starts. ExistsBeobachtung and
	''' IsDeletedBeobachtung read them, so they must be filled before ImportBeobachtungen runs.
	''' </summary>
	Private _List_GUID_Daten As List(Of String) = Nothing
	Private _List_GUID_Trash As List(Of String) = Nothing
	Private _List_GUID_Deleted As List(Of String) = Nothing

	Public Event WorkDone()
	Public Event WorkCanceled()
	Public Event ShowWaitBar(ByVal InfoText As String)
	Public Event CloseWaitBar()
	Public Event LogAction(ByVal Action As String)
	Public Event LogError(ByVal ErrMsg As String)

	Public Property ShowMessages As Boolean = True

	Public ReadOnly Property ListNoImport_Arten As New List(Of Integer)

	''' <summary>
	''' When True, a record whose GUID is already in the data or trash table is rewritten unless it
	''' is locked; when False it is skipped with a note.
	''' </summary>
	Public Property OverwriteData As Boolean = True

	Public Property ShowProgress As Boolean = True

	Public ReadOnly Property ImportErrors As New List(Of clsLogItem)

	Public ReadOnly Property ImportStat As New clsImportStat

	Public Property Properties As clsImport_REST_Artenfinder_Properties = Nothing

	Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication

	Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport

	Public ReadOnly Property CountNoImport_NoProtectedArt As Integer
		Get
			Return _CountNoImport_NoProtectedArt
		End Get
	End Property
	Public ReadOnly Property CountNoImport_NoArt As Integer
		Get
			Return _CountNoImport_NoArt
		End Get
	End Property
	Public ReadOnly Property CountNoImport_NoCoords As Integer
		Get
			Return _CountNoImport_NoCoords
		End Get
	End Property

	Private ReadOnly Property MultiImport() As clsMultiImport
		Get
			' Created on first use with FlushIntervall_MultiInsert set to 100. ImportBeobachtungen
			' calls Flush after the last record and before leaving on cancel.
			If _MultiImport Is Nothing Then
				_MultiImport = New clsMultiImport(Application)
				_MultiImport.FlushIntervall_MultiInsert = 100
			End If
			Return _MultiImport
		End Get
	End Property

	Private ReadOnly Property Mapping() As clsMapping
		Get
			If _Mapping Is Nothing Then
				_Mapping = New clsMapping(Application)
			End If
			Return _Mapping
		End Get
	End Property

	Private ReadOnly Property REST() As NORNERIO.MultiBaseCS.BaseClasses.clsREST_Artenfinder
		Get
			' Created on first use. The one instance keeps the login check, the valid stadium and
			' activity IDs and the CancelRequested flag set from the progress form.
			If _REST Is Nothing Then
				_REST = New NORNERIO.MultiBaseCS.BaseClasses.clsREST_Artenfinder(Application)
			End If
			Return _REST
		End Get
	End Property

	Public Property GUID_Import As String
		Get
			Return _GUID_Import
		End Get
		Set(ByVal Value As String)
			' Because of Trim, assigning Nothing raises a NullReferenceException. The trimmed
			' value is copied onto each new record passed to MultiImport.
			_GUID_Import = Value.Trim
		End Set
	End Property
	Public Property GUID_User As String
		Get
			Return _GUID_User
		End Get
		Set(ByVal Value As String)
			' As with GUID_Import, the value is trimmed and is copied onto each new record passed
			' to MultiImport.
			_GUID_User = Value.Trim
		End Set
	End Property


	Public ReadOnly Property NumToWork As Integer
		Get
			' Counts every fetched observation, including ones later skipped, because StartImport
			' sets it from the full list count.
			Return ImportStat.NumToWork
		End Get
	End Property
	Public ReadOnly Property NumWorkDone As Integer
		Get
			Return ImportStat.NumDone
		End Get
	End Property

	''' <summary>
	''' Returns Cancel without importing when a run is active, the connection or transaction is
	''' missing, a credential is empty or the login is rejected. Once the list has been fetched it
	''' returns Successful, whatever the outcome of each record and even if the loop was cancelled.
	''' Properties must be assigned before calling.
	''' </summary>
	Public Function StartImport() As clsEnums.eImportResult

		If WorkState <> clsEnums.eImportState.NoImport Then
			Return clsEnums.eImportResult.Cancel
		End If

		If Application.Database.OLEDBConnection Is Nothing Then
			Return clsEnums.eImportResult.Cancel
		End If

		If Application.Database.OLEDBTransaction Is Nothing Then
			Return clsEnums.eImportResult.Cancel
		End If

		If Properties.Benutzername.Trim = "" Then
			RaiseEvent LogAction("Es ist kein Benutzername festgelegt.")
			RaiseEvent LogError("Es ist kein Benutzername festgelegt.")
			If ShowMessages Then MessageBox.Show("Es ist kein Benutzername festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return clsEnums.eImportResult.Cancel
		End If
		If Properties.PasswordSHA1.Trim = "" Then
			RaiseEvent LogAction("Es ist kein Kennwort festgelegt.")
			RaiseEvent LogError("Es ist kein Kennwort festgelegt.")
			If ShowMessages Then MessageBox.Show("Es ist kein Kennwort festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return clsEnums.eImportResult.Cancel
		End If

		' The returned token is stored on Properties, and an empty token counts as a failed login.
		Properties.Token = REST.CheckLoginData(Properties.Benutzername.Trim, Properties.PasswordSHA1.Trim)
		If Properties.Token = "" Then
			RaiseEvent LogAction("Die angegebenen Login-Daten sind nicht korrekt.")
			RaiseEvent LogError("Die angegebenen Login-Daten sind nicht korrekt.")
			If ShowMessages Then MessageBox.Show("Die angegebenen Login-Daten sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return clsEnums.eImportResult.Cancel
		End If

		' Per-run state is reset only after the login succeeds, so a rejected login leaves the
		' previous run's errors and counters readable.
		ImportErrors.Clear()
		ListNoImport_Arten.Clear()
		_Mapping_Beobachter_Founded.Clear()
		_Mapping_Ortsbezeichnung.Clear()
		_CountNoImport_NoArt = 0
		_CountNoImport_NoCoords = 0
		_CountNoImport_NoProtectedArt = 0

		If ShowProgress Then
			_Progress = New frmProgress(False)
			With _Progress
				' Marquee mode with a 0..1 range while the fetch runs; ImportBeobachtungen later
				' switches the form to a determinate bar sized to NumToWork.
				.IsShowMarquee = True
				.AllowCancel = True
				.Title = Application.Version.AppTitle
				.MinValue = 0
				.MaxValue = 1
				.Value = 0
				.Increment = 1
				.InfoText = "Beobachtungen werden abgefragt... Bitte warten..."
				.Show(Application.System.MainWindow)
			End With
			' Lets the form paint before the fetch call below runs on the UI thread.
			System.Windows.Forms.Application.DoEvents()
		End If

		' Set on the REST client before the fetch. The fetch also receives _Progress as its last
		' argument, which is Nothing when ShowProgress is off.
		REST.ValidIDs_Stadium = Mapping.Get_ID_InterfaceValues(1675)
		REST.ValidIDs_Aktivitaet = Mapping.Get_ID_InterfaceValues(1674)

		_List_Beobachtungen = REST.GetBeobachtungen(Properties.Benutzername, Properties.PasswordSHA1, Properties.Bundesland, Properties.StartDatum, Properties.EndDatum, Properties.Artentyp, Properties.MaxItems, _Progress)

		' A Nothing list releases the form and returns Cancel. An empty list goes on to
		' ImportData, where ImportBeobachtungen treats it like a cancel.
		If _List_Beobachtungen Is Nothing Then
			If Not _Progress Is Nothing Then _Progress.CloseProgress()
			If Not _Progress Is Nothing Then _Progress.Dispose()
			_Progress = Nothing
			WorkState = clsEnums.eImportState.NoImport
			Return clsEnums.eImportResult.Cancel
		End If

		ImportStat.NumToWork = _List_Beobachtungen.Count
		ImportStat.NumDone = 0

		ImportData()

		If Not _Progress Is Nothing Then _Progress.CloseProgress()
		If Not _Progress Is Nothing Then _Progress.Dispose()
		_Progress = Nothing

		Return clsEnums.eImportResult.Successful

	End Function

	''' <summary>
	''' Does nothing when the form was never created or has already been released, so it can be
	''' called after any run.
	''' </summary>
	Public Sub CloseProgress()

		If Not _Progress Is Nothing Then _Progress.CloseProgress()
		If Not _Progress Is Nothing Then _Progress.Dispose()
		_Progress = Nothing

	End Sub

	Private Sub ImportData()

		WorkState = clsEnums.eImportState.InProgress

		' Loaded once per run, so the existence and deletion checks inside the loop are in-memory
		' list lookups rather than one query per observation.
		_List_GUID_Daten = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDaten", "GUID_Daten")
		_List_GUID_Trash = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblTrash", "GUID_Daten")
		_List_GUID_Deleted = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDeletedRecords", "GUID_DR")

		ImportBeobachtungen()

		' WorkState is still InProgress only when ImportBeobachtungen ran to the end. Both of its
		' cancel paths reset it to NoImport and raise WorkCanceled, so WorkDone is raised only for
		' a completed loop.
		If WorkState <> clsEnums.eImportState.NoImport Then
			WorkState = clsEnums.eImportState.NoImport
			If Not _Progress Is Nothing Then _Progress.CloseProgress()
			RaiseEvent WorkDone()
		End If

		If Not _Progress Is Nothing Then _Progress.CloseProgress()
		If Not _Progress Is Nothing Then _Progress.Dispose()
		_Progress = Nothing

	End Sub

	''' <summary>
	''' Empty names give an empty string, and cached names are returned directly. Otherwise the
	''' optimised name is looked up in tblBeobachter and, if absent, stored as a new observer with
	''' the current GUID_Import. A failed store returns an empty string and caches nothing, so the
	''' same name is tried again at its next occurrence.
	''' </summary>
	Private Function GetGUID_Beobachter(ByVal BeobachterName As String) As String

		Dim NewBeobachter As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter
		Dim NewBeobachtername As String
		Dim GUID_Beobachter As String

		If BeobachterName.Trim = "" Then Return ""

		If Not _Mapping_Beobachter_Founded.ContainsKey(BeobachterName.Trim.ToLower) Then
			' The cache key is the raw name, while the database lookup and any new record use the
			' optimised form.
			NewBeobachtername = Application.NetObjects.Functions.OptimizeBeobachterName(BeobachterName)
			' For Access and SQL Server both sides are uppercased before the LIKE comparison;
			' other DBMS compare the trimmed column as it is. Single quotes are doubled so a name
			' with an apostrophe stays inside the SQL literal.
			Select Case Application.Database.DBMS
				Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
					GUID_Beobachter = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "RTRIM(LTRIM(UPPER(Beobachter))) LIKE UPPER('" & NewBeobachtername.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
				Case Else
					GUID_Beobachter = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "RTRIM(LTRIM(Beobachter)) LIKE '" & NewBeobachtername.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
			End Select
			If GUID_Beobachter.Trim = "" Then
				NewBeobachter = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter(Application)
				With NewBeobachter
					.Beobachter = NewBeobachtername
					.GUID_Import = GUID_Import
					If .Store(False, False) Then
						_Mapping_Beobachter_Founded.Add(BeobachterName.Trim.ToLower, .GUID_Beobachter)
						' The observer combo dataset is refreshed only when a new observer was
						' actually stored.
						Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
					Else
						Return ""
					End If
				End With
			Else
				_Mapping_Beobachter_Founded.Add(BeobachterName.Trim.ToLower, GUID_Beobachter)
			End If
		End If

		Return _Mapping_Beobachter_Founded(BeobachterName.Trim.ToLower)

	End Function

	''' <summary>
	''' Maps stadium and activity, each given as an ID and as text, through interface groups 1675
	''' and 1674, and collects the results in one clsBeobachtungMappingData. The text for a group is
	''' cleared when either call for that group returns True, and since it is ByRef the caller sees
	''' the cleared value. The four outputs default to 0 through NZ; when all four inputs are empty
	''' or zero, the outputs are left untouched.
	''' </summary>
	Private Sub GetMappingValues(ByVal id_stadium As Integer, ByVal id_aktivitaet As Integer, ByRef stadium As String, ByRef aktivitaet As String, ByRef ID_Einheit As Integer, ByRef ID_Nachweistyp As Integer, ByRef ID_Reproduktion As Integer, ByRef ID_Verhalten As Integer)

		Dim MappingData As clsBeobachtungMappingData

		If stadium.Trim = "" AndAlso aktivitaet.Trim = "" AndAlso id_aktivitaet = 0 AndAlso id_stadium = 0 Then
			Exit Sub
		End If

		MappingData = New clsBeobachtungMappingData
		' The ID is tried first. If it maps, the text is cleared, so the following text call for
		' the same group is made with an empty string.
		If Mapping.Add_BeobachtungMappingData(1675, id_stadium, True, MappingData) Then
			stadium = ""
		End If
		If Mapping.Add_BeobachtungMappingData(1675, stadium, True, MappingData) Then
			stadium = ""
		End If

		If Mapping.Add_BeobachtungMappingData(1674, id_aktivitaet, True, MappingData) Then
			aktivitaet = ""
		End If
		If Mapping.Add_BeobachtungMappingData(1674, aktivitaet, True, MappingData) Then
			aktivitaet = ""
		End If

		ID_Einheit = NZ(MappingData.ID_Einheit, 0)
		ID_Nachweistyp = NZ(MappingData.ID_Nachweistyp, 0)
		ID_Reproduktion = NZ(MappingData.ID_Reproduktion, 0)
		ID_Verhalten = NZ(MappingData.ID_Verhalten, 0)

	End Sub

	Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)

		' Only stores the application; REST, Mapping and MultiImport are created from it on first
		' use.
		Me.Application = Application

	End Sub

	''' <summary>
	''' Only a Yes answer marks the run. The loop sees CancelQuestioned before its next record, and
	''' the same request reaches the REST client through CancelRequested. Answering No changes
	''' nothing.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
			WorkState = clsEnums.eImportState.CancelQuestioned
			REST.CancelRequested = True
		End If
	End Sub

	''' <summary>
	''' The GUID is normalised with FormatGUID_Std so it matches the lists loaded in ImportData. A
	''' record sitting in the trash also counts as existing.
	''' </summary>
	Private Function ExistsBeobachtung(ByVal GUID_Daten As String) As Boolean
		If _List_GUID_Daten.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True
		If _List_GUID_Trash.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True
		Return False
	End Function

	''' <summary>
	''' Records recorded as deleted are never imported again, whatever OverwriteData says.
	''' </summary>
	Private Function IsDeletedBeobachtung(ByVal GUID_Daten As String) As Boolean
		If _List_GUID_Deleted.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True
		Return False
	End Function

	''' <summary>
	''' Decides for each observation, in order, whether to skip it, overwrite an existing record or
	''' pass it on as a new one. Every path that reaches the end of an iteration calls
	''' ImportStat.WorkStep exactly once, so the progress value always equals NumDone.
	''' </summary>
	Private Async Sub ImportBeobachtungen()

		Dim BeobachtungenGUIDS As New List(Of String)
		Dim GUID_Daten As String = ""
		Dim ID_Art As Integer = 0
		Dim NameDeutsch As String = ""
		Dim WissNameFirst As String = ""
		Dim Art_Genus As String = ""
		Dim ID_Einheit As Integer = 0
		Dim ID_Reproduktion As Integer = 0
		Dim ID_Nachweistyp As Integer = 0
		Dim ID_Verhalten As Integer = 0
		Dim ID_Kategorie As eKategorie = 0
		Dim v As String = ""
		Dim Msg As String = ""
		Dim Beobachter_Name As String = ""
		Dim Experte_Name As String = ""
		Dim Ortsbezeichnung As String = ""
		Dim X_Beobachtung As Double = 0
		Dim Y_Beobachtung As Double = 0
		Dim Details As New Dictionary(Of String, String)
		Dim ImageNumber As Integer = 0
		Dim OverwriteBeobachtung As Boolean = False
		Dim AllowImport As Boolean = False
		Dim Koordinate As String = ""
		Dim ArtData As clsArt

		' A cancel during the fetch, or an empty result, ends the run here and raises WorkCanceled
		' instead of WorkDone.
		If WorkState = clsEnums.eImportState.CancelQuestioned OrElse _List_Beobachtungen.Count = 0 Then
			WorkState = clsEnums.eImportState.NoImport
			If Not _Progress Is Nothing Then _Progress.CloseProgress()
			If Not _Progress Is Nothing Then _Progress.Dispose()
			_Progress = Nothing
			RaiseEvent WorkCanceled()
			Exit Sub
		End If
		' One clsArt instance is reused for every name lookup in the loop.
		ArtData = New clsArt(Application)

		' Reconfigures the form StartImport created whenever ShowProgress is set.
		If ShowProgress Then
			With _Progress
				.IsShowMarquee = False
				.AllowCancel = True
				.Title = Application.Version.AppTitle
				.MinValue = 0
				.MaxValue = NumToWork
				.Value = 0
				.Increment = 1
				.InfoText = "Beobachtungen werden importiert... Bitte warten..."
			End With
			System.Windows.Forms.Application.DoEvents()
		End If

		For Each Beobachtung As clsREST_Artenfinder_Beobachtung In _List_Beobachtungen

			' Checked at the top of each iteration, so the record in progress finishes before a
			' cancel takes effect. Records already handed to MultiImport are flushed before
			' leaving.
			If WorkState = clsEnums.eImportState.CancelQuestioned Then
				MultiImport.Flush()
				WorkState = clsEnums.eImportState.NoImport
				If Not _Progress Is Nothing Then _Progress.CloseProgress()
				If Not _Progress Is Nothing Then _Progress = Nothing
				RaiseEvent WorkCanceled()
				Exit Sub
			End If

			GUID_Daten = Beobachtung.guid

			GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

			If GUID_Empty(GUID_Daten) Then
				ImportStat.AddInformation("Beobachtung besitzt keine gültige GUID")
				ImportStat.WorkStep(False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			End If

			' Only the first occurrence of a GUID in the response is processed; later repeats are
			' noted and counted as failed steps.
			If BeobachtungenGUIDS.Contains(GUID_Daten) Then
				ImportStat.AddInformation("Beobachtung bereits verarbeitet: GUID_Daten: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				ImportStat.WorkStep(False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			Else
				BeobachtungenGUIDS.Add(GUID_Daten)
			End If

			If IsDeletedBeobachtung(GUID_Daten) Then
				ImportStat.AddInformation("Beobachtung bereits gelöscht: GUID_Daten: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				ImportStat.WorkStep(False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			End If


			' An existing GUID is rewritten only when OverwriteData is set and tblLockStatus has
			' no active, non-deleted lock for it; otherwise the record is skipped.
			If ExistsBeobachtung(GUID_Daten) Then
				If OverwriteData Then
					If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
						ImportStat.AddInformation("Beobachtung im Änderungsschutz: GUID_Daten: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
						ImportStat.WorkStep(False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
						Continue For
					Else
						OverwriteBeobachtung = True
					End If
				Else
					ImportStat.AddInformation("Beobachtung bereits vorhanden: GUID_Daten: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
					ImportStat.WorkStep(False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone
						System.Windows.Forms.Application.DoEvents()
					End If
					Continue For
				End If
			Else
				OverwriteBeobachtung = False
			End If

			' The GUID is added before the filters run, so records the filters reject are added to
			' the in-memory list as well.
			_List_GUID_Daten.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))

			Details.Clear()
			ImageNumber = 0

			ID_Art = 0
			ID_Kategorie = 0
			' Lowercased so they match the name keys stored in _Mapping_Arten_Found.
			NameDeutsch = Beobachtung.titel_deutsch.Trim.ToLower
			WissNameFirst = Beobachtung.titel_wissenschaftlich.Trim.ToLower
			AllowImport = True
			Msg = "Art: " & Beobachtung.titel_wissenschaftlich.Trim & " / " & Beobachtung.titel_deutsch.Trim

			' Species resolution tries the cache in this order: by art value, by scientific name,
			' by German name. Only then does it fall back to ArtFromString, so a second
			' observation with the same scientific name is resolved from the cache.
			If ID_Art = 0 Then
				If _Mapping_Arten_Found.ContainsKey(Beobachtung.art.ToString) Then
					ID_Art = _Mapping_Arten_Found(Beobachtung.art.ToString)
				End If
			End If
			If ID_Art = 0 Then
				If _Mapping_Arten_Found.ContainsKey(WissNameFirst) Then
					ID_Art = _Mapping_Arten_Found(WissNameFirst)
				End If
			End If
			If ID_Art = 0 Then
				If _Mapping_Arten_Found.ContainsKey(NameDeutsch) Then
					ID_Art = _Mapping_Arten_Found(NameDeutsch)
				End If
			End If
			' Runs only when no species was found in the cache. It derives a category from the
			' genus group returned by GetArtengruppe, mapped through interface group 1613; a
			' non-numeric result leaves the category at 0.
			If ID_Art = 0 Then
				Art_Genus = REST.GetArtengruppe(WissNameFirst)
				v = Mapping.Get_Value_From_InterfaceValue(1613, Art_Genus.Trim, "ID_Kategorie")
				If IsNumber(v) Then
					ID_Kategorie = CInt(v)
				End If
			End If

			' The lookup uses the category derived from the genus, and a hit is cached under the
			' name that matched.
			If ID_Art = 0 And WissNameFirst.Trim <> "" Then
				If ArtData.ArtFromString(WissNameFirst, ID_Kategorie, False) Then
					_Mapping_Arten_Found.Add(WissNameFirst, ArtData.ID_Art)
					ID_Art = ArtData.ID_Art
				End If
			End If

			If ID_Art = 0 And NameDeutsch.Trim <> "" Then
				If ArtData.ArtFromString(NameDeutsch, ID_Kategorie, False) Then
					_Mapping_Arten_Found.Add(NameDeutsch, ArtData.ID_Art)
					ID_Art = ArtData.ID_Art
				End If
			End If

			' A resolved species replaces the genus-derived category with the species' own
			' category.
			If ID_Art > 0 Then
				ID_Kategorie = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie
			End If

			' Each filter below sets AllowImport on its own, so one record can add several notes
			' and raise more than one skip counter.
			If ID_Kategorie = 0 Then
				ImportStat.AddInformation("Kategorie konnte nicht ermittelt werden: " & Msg & ", " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				AllowImport = False
			End If

			If ID_Kategorie > 0 And ID_Art = 0 And Properties.OnlyArten Then
				_CountNoImport_NoArt += 1
				ImportStat.AddInformation("Beobachtung besitzt keine gültige Artzuordnung: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				AllowImport = False
			End If

			' A species counts as protected when its FFH or BNatSchG value is non-empty.
			If ID_Kategorie > 0 And ID_Art > 0 And Properties.OnlyProtectedArten Then
				If Application.NetObjects.ArtData.ArtData(ID_Art).FFH.Trim = "" And Application.NetObjects.ArtData.ArtData(ID_Art).BNatSchG.Trim = "" Then
					_CountNoImport_NoProtectedArt += 1
					ImportStat.AddInformation("Beobachtung besitzt keine geschütze Art: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
					AllowImport = False
				End If
			End If

			If Properties.OnlyWithCoords Then
				' Only lat and lon both exactly 0 count as missing; a single zero passes.
				If (Beobachtung.lat = 0 AndAlso Beobachtung.lon = 0) Then
					_CountNoImport_NoCoords += 1
					ImportStat.AddInformation("Beobachtung besitzt keine Koordinate: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
					AllowImport = False
				End If
			End If

			X_Beobachtung = Beobachtung.lon
			Y_Beobachtung = Beobachtung.lat
			' A False result from ProjectPoint also increases CountNoImport_NoCoords and blocks
			' the import, even when OnlyWithCoords is off.
			If Application.NetObjects.Projection.ProjectPoint(X_Beobachtung, Y_Beobachtung, 25832, 4326) = False Then
				_CountNoImport_NoCoords += 1
				ImportStat.AddInformation("Beobachtung besitzt keine gültige Koordinate: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				AllowImport = False
			End If

			' A record rejected by any filter still advances ImportStat exactly once.
			If Not AllowImport Then
				ImportStat.WorkStep(False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			End If

			ID_Einheit = 0
			ID_Nachweistyp = 0
			ID_Reproduktion = 0
			ID_Verhalten = 0
			' Beobachtung.stadium and Beobachtung.aktivitaet are passed ByRef. Values the mapping
			' consumed come back empty, so only unmapped text is kept as details below.
			Call GetMappingValues(Beobachtung.id_stadium, Beobachtung.id_aktivitaet, Beobachtung.stadium, Beobachtung.aktivitaet, ID_Einheit, ID_Nachweistyp, ID_Reproduktion, ID_Verhalten)

			If Beobachtung.stadium.Trim <> "" Then Details.Add("AF: Stadium", Beobachtung.stadium.Trim)
			If Beobachtung.aktivitaet.Trim <> "" Then Details.Add("AF: Aktivität", Beobachtung.aktivitaet.Trim)

			Beobachter_Name = Beobachtung.erfasser.Trim
			Beobachter_Name = Application.NetObjects.Functions.OptimizeBeobachterName(Beobachter_Name)

			Experte_Name = Beobachtung.experte.Trim
			Experte_Name = Application.NetObjects.Functions.OptimizeBeobachterName(Experte_Name)

			If Beobachtung.sensibel Then Details.Add("AF: Sensibel", "Durch Beobachter als sensibel gekennzeichnet.")

			' Photos are numbered in the order they are found, so a record that has only foto_3
			' gets the key "AF: Foto 1".
			If Beobachtung.foto.Trim <> "" Then
				ImageNumber += 1
				Details.Add("AF: Foto " & ImageNumber, Beobachtung.foto.Trim)
			End If
			If Beobachtung.foto_2.Trim <> "" Then
				ImageNumber += 1
				Details.Add("AF: Foto " & ImageNumber, Beobachtung.foto_2.Trim)
			End If
			If Beobachtung.foto_3.Trim <> "" Then
				ImageNumber += 1
				Details.Add("AF: Foto " & ImageNumber, Beobachtung.foto_3.Trim)
			End If

			If Beobachtung.biotopfoto.Trim <> "" Then Details.Add("AF: Biotopfoto", Beobachtung.biotopfoto.Trim)
			If Beobachtung.audio.Trim <> "" Then Details.Add("AF: Audio", Beobachtung.audio.Trim)

			' The expert's name is preferred, and the uid is used only when the name is empty.
			If Beobachtung.qs_experte.Trim <> "" Then
				Details.Add("AF: QS-Experte", Beobachtung.qs_experte.Trim)
			ElseIf Beobachtung.qs_experte_uid > 0 Then
				Details.Add("AF: QS-Experte", Beobachtung.qs_experte_uid.ToString)
			End If

			If Beobachtung.qs_geprueft_am IsNot Nothing Then
				Details.Add("AF: QS-Datum", Beobachtung.qs_geprueft_am.Value.ToString("dd.MM.yyyy HH:mm:ss"))
			End If

			' The cache key uses X and Y as they stand after the projection call, rounded to five
			' decimals. For example, 8.123456 and 49.9876541 give 8.12346-49.98765; the decimal
			' separator follows the current culture.
			Koordinate = Math.Round(X_Beobachtung, 5).ToString("0.00000") & "-" & Math.Round(Y_Beobachtung, 5).ToString("0.00000")

			If _Mapping_Ortsbezeichnung.ContainsKey(Koordinate) Then
				Ortsbezeichnung = _Mapping_Ortsbezeichnung(Koordinate)
			Else
				' A name from the coordinate lookup is reused from the cache when the same rounded
				' point occurs again.
				Ortsbezeichnung = Application.NetObjects.Functions.GetNameFromCoords(Application, X_Beobachtung, Y_Beobachtung, False)
			End If

			If Ortsbezeichnung.Trim <> "" Then
				If Not _Mapping_Ortsbezeichnung.ContainsKey(Koordinate) Then
					_Mapping_Ortsbezeichnung.Add(Koordinate, Ortsbezeichnung.Trim)
				End If
			End If

			' The existing record is loaded by GUID, its details are deleted and rebuilt, and it
			' is stored at once with Store(True). Unlike new records, it does not get GUID_User,
			' GUID_Import or GUID_Datenbankherkunft.
			If OverwriteBeobachtung Then

				Dim Beobachtung2 As New clsBeobachtung(Application, GUID_Daten)

				Beobachtung2.Details.Delete()

				With Beobachtung2
					.Flag_LastImport = True
					.GUID_Beobachter = GetGUID_Beobachter(Beobachter_Name)
					.GUID_GeprueftVon = GetGUID_Beobachter(Experte_Name)
					.GUID_Herkunft = Properties.GUID_Herkunft
					.RefID = Beobachtung.id
					' The find point is set from the observation's own lon and lat, not from the X
					' and Y values used for the place name.
					.SetNewFundpunkt(Beobachtung.lon, Beobachtung.lat, 25832, clsEnums.eToleranz.Gefunden)
					If Beobachtung.is_rasterized Then .ID_Herausgabegenauigkeit = 4
					If Not Beobachtung.is_rasterized Then .ID_Herausgabegenauigkeit = 1
					.Ortsbezeichnung = Ortsbezeichnung
					.ID_Verwendung = 1
					.ID_Qualitaet = 4
					If Not Beobachtung.datum Is Nothing Then
						.Datum = Beobachtung.datum
						.ID_GenauigkeitDatum = 288
					End If
					' A numeric count sets AnzahlMin and unit 22; any other text goes into
					' AnzahlDetails.
					If IsNumber(Beobachtung.anzahl) Then
						.AnzahlMin = CInt(Beobachtung.anzahl)
						.ID_Einheit = 22
					Else
						.AnzahlDetails = Beobachtung.anzahl
					End If
					' A mapped unit greater than 0 replaces unit 22, and a non-numeric count
					' always takes the mapped unit. For example, "3" with no mapping keeps 22,
					' while "viele" with no mapping gets 0.
					If ID_Einheit > 0 OrElse Not IsNumber(Beobachtung.anzahl) Then .ID_Einheit = ID_Einheit
					.ID_Nachweistyp = ID_Nachweistyp
					.ID_Reproduktion = ID_Reproduktion
					.ID_Verhalten = ID_Verhalten
					.Bemerkung = Beobachtung.bemerkung
					If Beobachtung.bemerkung_experte.Trim <> "" Then
						.Details.Add("AF: Bemerkung Experte", Beobachtung.bemerkung_experte.Trim)
					End If

					' Without a resolved species, a placeholder species is added from the first
					' non-empty value among the scientific name, the German name and the art
					' value.
					If ID_Art > 0 Then
						.ID_Art = ID_Art
						.ID_Kategorie = ID_Kategorie
					Else
						If WissNameFirst.Trim <> "" Then
							.Add_DummyArt(ID_Kategorie, WissNameFirst)
						ElseIf NameDeutsch.Trim <> "" Then
							.Add_DummyArt(ID_Kategorie, NameDeutsch)
						ElseIf Beobachtung.art.ToString.Trim <> "" Then
							.Add_DummyArt(ID_Kategorie, "art: " & Beobachtung.art.ToString.Trim)
						End If
					End If

					For Each d As KeyValuePair(Of String, String) In Details
						.Details.Add(d.Key, d.Value)
					Next

					' Store's result decides whether the step counts as success or failure.
					If Beobachtung2.Store(True) Then
						ImportStat.WorkStep(True)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					Else
						ImportStat.WorkStep(False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					End If

				End With

			Else

				' New records are passed to MultiImport, and the result of Add_Beobachtung decides
				' the success count.
				Dim Beobachtung2 As New clsMultiImport_Beobachtung(Application, GUID_Daten)

				With Beobachtung2
					.Flag_LastImport = True
					.GUID_User = _GUID_User
					.GUID_Import = _GUID_Import
					.GUID_Datenbankherkunft = "{76F15A48-C546-4323-A41C-18FB55E4B17F}"
					.GUID_Beobachter = GetGUID_Beobachter(Beobachter_Name)
					.GUID_GeprueftVon = GetGUID_Beobachter(Experte_Name)
					.GUID_Herkunft = Properties.GUID_Herkunft
					.RefID = Beobachtung.id
					.SetNewFundpunkt(Beobachtung.lon, Beobachtung.lat, 25832, clsEnums.eToleranz.Gefunden)
					If Beobachtung.is_rasterized Then .ID_Herausgabegenauigkeit = 4
					If Not Beobachtung.is_rasterized Then .ID_Herausgabegenauigkeit = 1
					.Ortsbezeichnung = Ortsbezeichnung
					.ID_Verwendung = 1
					.ID_Qualitaet = 4
					If Not Beobachtung.datum Is Nothing Then
						.Datum = Beobachtung.datum
						.ID_GenauigkeitDatum = 288
					End If
					If IsNumber(Beobachtung.anzahl) Then
						.AnzahlMin = CInt(Beobachtung.anzahl)
						.ID_Einheit = 22
					Else
						.AnzahlDetails = Beobachtung.anzahl
					End If
					If ID_Einheit > 0 OrElse Not IsNumber(Beobachtung.anzahl) Then .ID_Einheit = ID_Einheit
					.ID_Nachweistyp = ID_Nachweistyp
					.ID_Reproduktion = ID_Reproduktion
					.ID_Verhalten = ID_Verhalten
					.Bemerkung = Beobachtung.bemerkung
					If Beobachtung.bemerkung_experte.Trim <> "" Then
						' Each detail carries the record's GUID_Daten, because details are handed
						' over separately from the record fields.
						.Details.Add(New clsMultiImport_Detail(Application) With {
									 .GUID_Daten = GUID_Daten,
									 .UserItem = "AF: Bemerkung Experte",
									 .Wert = Beobachtung.bemerkung_experte.Trim})
					End If

					If ID_Art > 0 Then
						.ID_Art = ID_Art
						.ID_Kategorie = ID_Kategorie
					Else
						If WissNameFirst.Trim <> "" Then
							.SetDummyArt(ID_Kategorie, WissNameFirst)
						ElseIf NameDeutsch.Trim <> "" Then
							.SetDummyArt(ID_Kategorie, NameDeutsch)
						ElseIf Beobachtung.art.ToString.Trim <> "" Then
							.SetDummyArt(ID_Kategorie, "fiart: " & Beobachtung.art.ToString.Trim)
						End If
					End If

					For Each d As KeyValuePair(Of String, String) In Details
						.Details.Add(New clsMultiImport_Detail(Application) With {
									 .GUID_Daten = GUID_Daten,
									 .UserItem = d.Key,
									 .Wert = d.Value})
					Next

					If MultiImport.Add_Beobachtung(Beobachtung2) Then
						ImportStat.WorkStep(True)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					Else
						ImportStat.WorkStep(False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					End If

				End With

			End If

		Next

		' Hands MultiImport's remaining records over after the last observation, as the cancel
		' path does before it returns.
		MultiImport.Flush()

	End Sub

End Class
