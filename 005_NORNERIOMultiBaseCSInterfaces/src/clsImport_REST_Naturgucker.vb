' Imports observations from a REST web service into the local database as new or updated records.
' StartImport checks that no run is active, that a connection and a transaction are open and that
' the login is accepted. It then resets the counters, sizes the progress window from the service's
' count and calls ImportData. ImportData loads the known record GUIDs into memory, and
' ImportBeobachtungen fetches the observations and, for each one, skips it or resolves its species
' and category, applies the filters in Properties, and then updates the existing record directly
' or queues a new one in the batching MultiImport. Cancelling in the progress window sets
' WorkState to CancelQuestioned, which the loop checks before each item; the run then ends with
' WorkCanceled instead of WorkDone.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Properties must be set before StartImport, because its members are read without a check for
''' Nothing.
''' </summary>
Public Class clsImport_REST_Naturgucker
	Private _REST As clsREST_Naturgucker = Nothing
	Private _MultiImport As clsMultiImport = Nothing
	Private _Mapping As clsMapping = Nothing
	''' <summary>
	''' Caches resolved species IDs for the lifetime of the instance, so later items and later runs
	''' skip the species search. Keys are either the fiart number as text, or a lowercased name
	''' string.
	''' </summary>
	Private _Mapping_Arten_Found As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
	Private _GUID_User As String = ""
	Private _GUID_Import As String = ""
	''' <summary>
	''' Declared WithEvents so that its CancelClicked event reaches _Progress_CancelClicked. It
	''' stays Nothing when ShowProgress is False, so every use checks for Nothing first.
	''' </summary>
	Private WithEvents _Progress As Standard.Components.Forms.frmProgress
	''' <summary>
	''' The three skip counters are reset by each StartImport. One item can raise more than one of
	''' them.
	''' </summary>
	Private _CountNoImport_NoCoords As Integer = 0
	Private _CountNoImport_NoArt As Integer = 0
	Private _CountNoImport_NoProtectedArt As Integer = 0
	''' <summary>
	''' Snapshots in standard GUID format, loaded by ImportData: live records, trashed records and
	''' deletion entries. ExistsBeobachtung and IsDeletedBeobachtung test against these lists in
	''' memory instead of querying per item.
	''' </summary>
	Private _List_GUID_Daten As List(Of String) = Nothing
	Private _List_GUID_Trash As List(Of String) = Nothing
	Private _List_GUID_Deleted As List(Of String) = Nothing
	''' <summary>
	''' Event, wenn Worklauf abgeschlossen wurde
	''' </summary>
	Public Event WorkDone()
	''' <summary>
	''' Event, wenn Worklauf abgebrochen wurde
	''' </summary>
	Public Event WorkCanceled()
	''' <summary>
	''' Stoesst eine Warteanzeige an
	''' </summary>
	Public Event ShowWaitBar(ByVal InfoText As String)
	''' <summary>
	''' Schliesst ein geoeffnetes Info-Fenster
	''' </summary>
	Public Event CloseWaitBar()
	''' <summary>
	''' Liste der nicht zu importierenen Arten
	''' </summary>
	Public ReadOnly Property ListNoImport_Arten As List(Of Integer) = New List(Of Integer)
	''' <summary>
	''' Gibt an, ob Daten überschrieben werden sollen
	''' </summary>
	Public Property OverwriteData As Boolean = True
	''' <summary>
	''' Gibt an, ob Fortschrittsanzeige dargestellt werden soll
	''' </summary>
	Public Property ShowProgress As Boolean = True
	''' <summary>
	''' Importfehler
	''' </summary>
	Public ReadOnly Property ImportErrors As New List(Of Standard.Components.clsLogItem)
	''' <summary>
	''' Statistikdaten zum Import
	''' </summary>
	Public ReadOnly Property ImportStat As New clsImportStat

	''' <summary>
	''' Eigenschaften zum Import
	''' </summary>
	Public Property Properties As clsImport_REST_Naturgucker_Properties = Nothing
	''' <summary>
	''' eigene Applicationdaten
	''' </summary>
	Public Property Application As clsApplication
	''' <summary>
	''' Status des Workflows
	''' </summary>
	Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
	''' <summary>
	''' Gibt an, wie viele geschützte Arten nicht importiert wurden
	''' </summary>
	Public ReadOnly Property CountNoImport_NoProtectedArt As Integer
		Get
			Return _CountNoImport_NoProtectedArt
		End Get
	End Property
	''' <summary>
	''' Gibt an, wie viele Datensätze wegen fehlender Artangabe nicht importiert wurden
	''' </summary>
	Public ReadOnly Property CountNoImport_NoArt As Integer
		Get
			Return _CountNoImport_NoArt
		End Get
	End Property
	''' <summary>
	''' Gibt an, wie viele Datensätze wegen fehlender Koordinaten nicht importiert wurden
	''' </summary>
	Public ReadOnly Property CountNoImport_NoCoords As Integer
		Get
			Return _CountNoImport_NoCoords
		End Get
	End Property

#Region "Properties"
	''' <summary>
	''' Created on first use. With a flush interval of 100, new observations are buffered and
	''' written in batches, so Flush must run when the loop ends or is cancelled.
	''' </summary>
	Private ReadOnly Property MultiImport As clsMultiImport
		Get
			If _MultiImport Is Nothing Then
				_MultiImport = New clsMultiImport(Application)
				With _MultiImport
					.FlushIntervall_MultiInsert = 100
				End With
			End If
			Return _MultiImport
		End Get
	End Property
	Private ReadOnly Property Mapping As clsMapping
		Get
			If _Mapping Is Nothing Then _Mapping = New clsMapping(Application)
			Return _Mapping
		End Get
	End Property

	Private ReadOnly Property REST As clsREST_Naturgucker
		Get
			If _REST Is Nothing Then
				_REST = New clsREST_Naturgucker(Application)
			End If
			Return _REST
		End Get
	End Property
	''' <summary>
	''' Trim is called on the assigned value, so Nothing must not be assigned. The trimmed value is
	''' stamped on every newly queued observation.
	''' </summary>
	Public Property GUID_Import As String
		Get
			Return _GUID_Import
		End Get
		Set(value As String)
			_GUID_Import = value.Trim
		End Set
	End Property
	Public Property GUID_User As String
		Get
			Return _GUID_User
		End Get
		Set(value As String)
			_GUID_User = value.Trim
		End Set
	End Property

	Public ReadOnly Property NumToWork As Integer
		Get
			Return ImportStat.NumToWork
		End Get
	End Property
	Public ReadOnly Property NumWorkDone As Integer
		Get
			Return ImportStat.NumDone
		End Get
	End Property

#End Region

#Region "Daten-Import"

	''' <summary>
	''' The result is Cancel only when a precondition or the login fails. It is Successful once
	''' ImportData has returned, even if that run was cancelled or fetched nothing, so callers must
	''' use WorkCanceled to tell those cases apart.
	''' </summary>
	Public Function StartImport() As clsEnums.eImportResult
		' Blocks a second run while WorkState is InProgress or CancelQuestioned.
		If WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel
		' Both connection and transaction are required, because the lock check in the loop runs
		' DCount inside that transaction.
		If Application.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel
		If Application.Database.OLEDBTransaction Is Nothing Then Return clsEnums.eImportResult.Cancel
		If Not REST.CheckLoginData(Properties.EMailAdresse.Trim, Properties.PasswordMD5.Trim) Then
			MessageBox.Show("Die angegebenen Login-Daten sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return clsEnums.eImportResult.Cancel
		End If
		If ShowProgress Then
			RaiseEvent ShowWaitBar("Anzahl der zu importierenden Elemente werden ermittelt... Bitte warten...")
			System.Windows.Forms.Application.DoEvents()
		End If
		ImportErrors.Clear()
		Me.ListNoImport_Arten.Clear()
		_CountNoImport_NoArt = 0
		_CountNoImport_NoCoords = 0
		_CountNoImport_NoProtectedArt = 0
		' Example: the service reports 500 matches and MaxItems is 200, so NumToWork becomes 200.
		' A MaxItems of 0 or less leaves the count uncapped.
		ImportStat.NumToWork = REST.GetBeobachtungen_Count(Properties.EMailAdresse.Trim, Properties.PasswordMD5.Trim,
							Properties.StartDatum, Properties.EndDatum,
							Properties.xWGS84, Properties.yWGS84, Properties.Radius,
							Properties.OnlyUserData)
		ImportStat.NumDone = 0
		If Properties.MaxItems > 0 Then
			If ImportStat.NumToWork > Properties.MaxItems Then ImportStat.NumToWork = Properties.MaxItems
		End If
		If ShowProgress Then
			RaiseEvent CloseWaitBar()
			' Created with the range 0 to NumToWork. Each processed item then advances it to
			' ImportStat.NumDone.
			_Progress = New Standard.Components.Forms.frmProgress(False)
			With _Progress
				.AllowCancel = True
				.Title = Application.Version.AppTitle
				.MinValue = 0
				.MaxValue = NumToWork
				.Value = 0
				.Increment = 1
				.InfoText = "Beobachtungen werden abgefragt... Bitte warten..."
				.Show(Application.System.MainWindow)
				.Refresh()
			End With
			System.Windows.Forms.Application.DoEvents()
		End If
		ImportData()
		' The null-conditional calls make this cleanup harmless when ImportData or a cancel path
		' has already released the window.
		_Progress?.CloseProgress()
		_Progress?.Dispose()
		_Progress = Nothing
		Return clsEnums.eImportResult.Successful
	End Function
	''' <summary>
	''' Lets the host close the progress window from outside, using the same teardown as the import
	''' itself.
	''' </summary>
	Public Sub CloseProgress()
		_Progress?.CloseProgress()
		_Progress?.Dispose()
		_Progress = Nothing
	End Sub

	Private Sub ImportData()
		WorkState = clsEnums.eImportState.InProgress
		' The snapshots are taken once per run. Records written by other code during the run are
		' not seen.
		_List_GUID_Daten = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDaten", "GUID_Daten")
		_List_GUID_Trash = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblTrash", "GUID_Daten")
		_List_GUID_Deleted = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDeletedRecords", "GUID_DR")
		'Beobachtungen importieren
		ImportBeobachtungen()
		' A cancel path inside ImportBeobachtungen has already reset WorkState to NoImport, so
		' WorkDone is raised only after a run that was not cancelled.
		If WorkState <> clsEnums.eImportState.NoImport Then
			WorkState = clsEnums.eImportState.NoImport
			_Progress?.CloseProgress()
			RaiseEvent WorkDone()
		End If
		_Progress?.CloseProgress()
		_Progress?.Dispose()
		_Progress = Nothing
	End Sub

	Private Sub ImportBeobachtungen()
		Dim Daten As List(Of clsREST_Naturgucker_Beobachtung)
		Dim GUID_Daten As String
		Dim ID_Art As Integer
		Dim Art As clsArt
		Dim Importdaten As clsMultiImport_Beobachtung
		Dim Beobachtung As clsBeobachtung
		Dim ArtString As String = ""
		Dim ID_Kategorie As String
		Dim K As BaseClasses.clsEnums.eKategorie
		Dim Datenarx As clsBeobachtungMappingData
		Dim Bemerkung As String
		Dim ArtBeschreibung As String
		Dim Flag_Upd As Boolean
		Dim Flag_Import As Boolean
		' GUIDs already handled in this run. A GUID that appears twice in the response is
		' processed once, and its second copy is counted as a skipped step.
		Dim GUID_Updates As New List(Of String)
		Dim ArtString1 As String = ""
		Dim ArtString2 As String = ""

		' Hands the window to the REST client so the download phase can report progress in the
		' same window.
		If Not _Progress Is Nothing Then
			REST.Progress = _Progress
		End If
		Daten = REST.GetBeobachtungen(Properties.EMailAdresse.Trim, Properties.PasswordMD5.Trim,
							Properties.StartDatum, Properties.EndDatum,
							Properties.xWGS84, Properties.yWGS84, Properties.Radius,
							Properties.OnlyUserData, Properties.MaxItems)
		' If the download was cancelled or returned Nothing, nothing is written and WorkCanceled
		' is raised.
		If WorkState = clsEnums.eImportState.CancelQuestioned _
			OrElse Daten Is Nothing Then
			WorkState = clsEnums.eImportState.NoImport
			_Progress?.CloseProgress()
			_Progress?.Dispose()
			_Progress = Nothing
			RaiseEvent WorkCanceled()
			Exit Sub
		End If

		' One clsArt instance is reused for every lookup. Its ID_Art is read right after a
		' successful ArtFromString, before the next call overwrites it.
		Art = New clsArt(Application)
		If Not _Progress Is Nothing Then
			With _Progress
				.AllowCancel = True
				.Title = Application.Version.AppTitle
				.MinValue = 0
				.MaxValue = NumToWork
				.Value = 0
				.Increment = 1
				.InfoText = "Beobachtungen werden importiert... Bitte warten..."
				.Refresh()
			End With
			System.Windows.Forms.Application.DoEvents()
		End If
		For Each Item As clsREST_Naturgucker_Beobachtung In Daten
			' Items handled before the cancel stay in place: updates are already stored, and Flush
			' writes the queued new records before WorkCanceled is raised.
			If WorkState = clsEnums.eImportState.CancelQuestioned Then
				WorkState = clsEnums.eImportState.NoImport
				If Not _Progress Is Nothing Then
					_Progress.CloseProgress()
					_Progress = Nothing
				End If
				MultiImport.Flush()
				RaiseEvent WorkCanceled()
				Exit Sub
			End If
			GUID_Daten = Item.GUID
			' Normalizes the GUID so that it compares equal to the snapshot lists and to
			' GUID_Updates.
			GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
			If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
				Me.ImportStat.AddInformation("Beobachtung besitzt keine gültige GUID")
				' Skipped items still call WorkStep, with False as the first argument, so NumDone
				' and the progress bar advance for every item. True is passed only where the
				' record was stored or queued.
				ImportStat.WorkStep(False, False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			End If
			If GUID_Updates.Contains(GUID_Daten) Then
				ImportStat.AddInformation("Beobachtung bereits verarbeitet: GUID_Daten: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				ImportStat.WorkStep(False, False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			Else
				GUID_Updates.Add(GUID_Daten)
			End If
			' Deleted records are never brought back, whatever OverwriteData says.
			If IsDeletedBeobachtung(GUID_Daten) Then
				ImportStat.AddInformation("Beobachtung bereits gelöscht: GUID_Daten: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				ImportStat.WorkStep(False, False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			End If
			' Existing here also covers records in the trash. Such a record is skipped when
			' overwriting is off and is updated otherwise.
			If ExistsBeobachtung(GUID_Daten) Then
				'Beobachtung bereits vorhanden
				If Not OverwriteData Then
					ImportStat.AddInformation("Beobachtung bereits vorhanden: GUID_Daten: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
					ImportStat.WorkStep(False, False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone
						System.Windows.Forms.Application.DoEvents()
					End If
					Continue For
				Else
					' Counts active, not deleted lock entries for this GUID that have an
					' ID_Locktype above 0. Any match protects the record from being overwritten.
					If Application.NetObjects.Access.DCount(
							Application.Database.OLEDBConnection,
							"*",
							"tblLockStatus",
							"ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True),
							Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
						ImportStat.AddInformation("Beobachtung im Änderungsschutz: GUID_Daten: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
						ImportStat.WorkStep(False, False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
						Continue For
					Else
						'Update erstellen
						Flag_Upd = True
					End If
				End If
			Else
				Flag_Upd = False
			End If
			' Adds the GUID to the live snapshot once the item has passed the skip checks, even if
			' a later filter rejects it.
			_List_GUID_Daten.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
			ID_Art = 0
			K = 0
			' Example: gattung "Parus", taxon "major", artname "Kohlmeise" give ArtString2 "parus
			' major", ArtString1 "kohlmeise" and the display text "Parus major / Kohlmeise". If
			' gattung and taxon are blank, the display text stays "fiart: " followed by the
			' number.
			ArtString1 = Item.artname.Trim.ToLower
			ArtString2 = (Item.gattung & " " & Item.taxon).Trim.ToLower
			Flag_Import = True
			ArtString = "fiart: " & Item.fiart.ToString
			If (Item.gattung & " " & Item.taxon).Trim <> "" Then
				ArtString = (Item.gattung & " " & Item.taxon).Trim
				If Item.artname.Trim.ToLower <> ArtString.Trim.ToLower Then ArtString &= " / " & Item.artname.Trim
			End If
			' The cache is searched by fiart, then by the scientific name, then by the common
			' name. The first hit wins.
			If ID_Art = 0 Then
				If _Mapping_Arten_Found.ContainsKey(Item.fiart.ToString) Then ID_Art = _Mapping_Arten_Found(Item.fiart.ToString)
			End If
			If ID_Art = 0 Then
				If _Mapping_Arten_Found.ContainsKey(ArtString2) Then ID_Art = _Mapping_Arten_Found(ArtString2)
			End If
			If ID_Art = 0 Then
				If _Mapping_Arten_Found.ContainsKey(ArtString1) Then ID_Art = _Mapping_Arten_Found(ArtString1)
			End If
			' The gruppe value is looked up only when the cache found no species. The number
			' passed selects the mapping used, and a non-numeric result leaves K at 0. K then
			' serves as a category hint for the searches below.
			If ID_Art = 0 And Item.gruppe.Trim <> "" Then
				'Kategorie über gruppe bestimmen
				ID_Kategorie = Mapping.Get_Value_From_InterfaceValue(848, Item.gruppe, "ID_Kategorie")
				If Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID_Kategorie) Then
					K = CInt(ID_Kategorie)
				End If
			End If
			'versuchen, eine Art zu finden
			If ID_Art = 0 And ArtString2.Trim <> "" Then
				' A key is added only when the lookup above has just failed for it. If this search
				' succeeds, ID_Art is set and the next search is skipped, so Add never meets a
				' duplicate key.
				If Art.ArtFromString(ArtString2, K, False) Then
					_Mapping_Arten_Found.Add(ArtString2, Art.ID_Art)
					ID_Art = Art.ID_Art
				End If
			End If
			If ID_Art = 0 And ArtString1.Trim <> "" Then
				If Art.ArtFromString(ArtString1, K, False) Then
					_Mapping_Arten_Found.Add(ArtString1, Art.ID_Art)
					ID_Art = Art.ID_Art
				End If
			End If
			' A resolved species sets the category from its own data, which replaces any category
			' taken from gruppe.
			If ID_Art > 0 Then
				K = Application.NetObjects.ArtData(ID_Art).ID_Kategorie
			End If

			' Such items are reported once per fiart value, through ListNoImport_Arten, but every
			' one of them is excluded.
			If K = BaseClasses.clsEnums.eKategorie.Keine Then
				If Not ListNoImport_Arten.Contains(Item.fiart) Then
					ImportStat.AddInformation("Kategorie konnte nicht ermittelt werden: " & ArtString & ", " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
					ListNoImport_Arten.Add(Item.fiart)
				End If
				Flag_Import = False
			End If

			' With OnlyArten, an item that has a category but no resolved species is excluded and
			' counted.
			If K > 0 And ID_Art = 0 And Properties.OnlyArten Then 'nur Datensätze mit Artzuordnung
				_CountNoImport_NoArt += 1
				ImportStat.AddInformation("Beobachtung besitzt keine gültige Artzuordnung: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
				Flag_Import = False
			End If

			' With OnlyProtectedArten, a species with both FFH and BNatSchG blank is excluded and
			' counted. No information line is added for it.
			If K > 0 And ID_Art > 0 And Properties.OnlyProtectedArten Then  'nur Datensätze mit Bedeutung
				If Application.NetObjects.ArtData(ID_Art).FFH.Trim = "" And Application.NetObjects.ArtData(ID_Art).BNatSchG.Trim = "" Then
					_CountNoImport_NoProtectedArt += 1
					Flag_Import = False
				End If
			End If

			If Properties.OnlyWithCoords Then 'keine Datensätze ohne Koordinaten
				' Only the exact pair 0/0 counts as missing; a single non-zero coordinate is
				' enough.
				If Item.xWGS84 = 0 And Item.yWGS84 = 0 Then
					_CountNoImport_NoCoords = _CountNoImport_NoCoords + 1
					ImportStat.AddInformation("Beobachtung besitzt keine Koordinate: " & Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
					Flag_Import = False
				End If
			End If
			' All filters are evaluated before this check. Example: with OnlyArten and
			' OnlyWithCoords set, an item with a category but no species and no coordinates raises
			' both CountNoImport_NoArt and CountNoImport_NoCoords.
			If Not Flag_Import Then
				ImportStat.WorkStep(False, False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone
					System.Windows.Forms.Application.DoEvents()
				End If
				Continue For
			End If

			Bemerkung = Item.nachname.Trim & ", " & Item.vorname.Trim
			' Example: land "Deutschland" with bundesland "Bayern" gives "Deutschland, Bayern". A
			' blank land gives just "Bayern".
			ArtBeschreibung = Item.land.Trim
			If Item.bundesland.Trim <> "" Then
				If ArtBeschreibung.Trim <> "" Then ArtBeschreibung &= ", "
				ArtBeschreibung &= Item.bundesland.Trim
			End If
			' The three codes are mapped into optional IDs and an optional remark. Only the fields
			' that receive a value are copied onto the record below, so unmapped codes keep the
			' record's defaults.
			Datenarx = New clsBeobachtungMappingData
			Mapping.Add_BeobachtungMappingData(852, Item.figeschlecht, True, Datenarx)
			Mapping.Add_BeobachtungMappingData(851, Item.fialter, True, Datenarx)
			Mapping.Add_BeobachtungMappingData(850, Item.fiwas, True, Datenarx)
			' An update loads the stored record, deletes its details, rewrites its fields and
			' stores it at once. It bypasses the MultiImport buffer.
			If Flag_Upd Then
				Beobachtung = New clsBeobachtung(Application, GUID_Daten)
				Beobachtung.Details.Delete()
				With Beobachtung
					.Flag_LastImport = True
					.GUID_Beobachter = Properties.GUID_Beobachter
					.GUID_Herkunft = Properties.GUID_Herkunft
					.SetNewFundpunkt(Item.xWGS84, Item.yWGS84, 4326, BaseClasses.clsEnums.eToleranz.Gefunden)
					.Datum = Item.datum
					.AnzahlMin = Item.anzahl
					.Bemerkung = Item.bemerkung
					.Region = ArtBeschreibung.Trim
					' Without a resolved species a placeholder species is attached, using the
					' scientific name, else the common name, else the fiart text.
					If ID_Art > 0 Then
						.ID_Art = ID_Art
						.ID_Kategorie = K
					Else
						If ArtString2.Trim <> "" Then
							.Add_DummyArt(K, ArtString2)
						ElseIf ArtString1.Trim <> "" Then
							.Add_DummyArt(K, ArtString1)
						ElseIf Item.fiart.ToString.Trim <> "" Then
							.Add_DummyArt(K, "fiart: " & Item.fiart.ToString.Trim)
						End If
					End If
					If Datenarx.ID_Alter.HasValue Then .ID_Alter = Datenarx.ID_Alter.Value
					If Datenarx.ID_Einheit.HasValue Then .ID_Einheit = Datenarx.ID_Einheit.Value
					If Datenarx.ID_Nachweistyp.HasValue Then .ID_Nachweistyp = Datenarx.ID_Nachweistyp.Value
					If Datenarx.ID_Reproduktion.HasValue Then .ID_Reproduktion = Datenarx.ID_Reproduktion.Value
					If Datenarx.ID_Verhalten.HasValue Then .ID_Verhalten = Datenarx.ID_Verhalten.Value
					If Datenarx.ID_Geschlecht.HasValue Then .Zusatz.Geschlecht = Datenarx.ID_Geschlecht.Value
					If Datenarx.MappingBemerkung.Trim <> "" Then
						.Add_Bemerkung(Datenarx.MappingBemerkung.Trim)
					End If
					If Beobachtung.Store(True) Then
						ImportStat.WorkStep(True, False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					Else
						ImportStat.WorkStep(False, False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					End If
					Beobachtung = Nothing
				End With
			Else
				' New observations are queued in MultiImport and written when the flush interval
				' is reached or at the final Flush. Unlike updates, they also receive the user,
				' import and source-database GUIDs.
				Importdaten = New clsMultiImport_Beobachtung(Application, GUID_Daten)
				With Importdaten
					.Flag_LastImport = True
					.GUID_User = _GUID_User
					.GUID_Import = _GUID_Import
					.GUID_Datenbankherkunft = "{DEF2E35F-44C2-4BA1-9920-DB7D393AE4FE}"
					.GUID_Beobachter = Properties.GUID_Beobachter
					.GUID_Herkunft = Properties.GUID_Herkunft
					.SetNewFundpunkt(Item.xWGS84, Item.yWGS84, 4326, BaseClasses.clsEnums.eToleranz.Gefunden)
					.Datum = Item.datum
					.AnzahlMin = Item.anzahl
					.Bemerkung = Item.bemerkung
					.Region = ArtBeschreibung.Trim
					If ID_Art > 0 Then
						.ID_Art = ID_Art
						.ID_Kategorie = K
					Else
						If ArtString2.Trim <> "" Then
							.SetDummyArt(K, ArtString2)
						ElseIf ArtString1.Trim <> "" Then
							.SetDummyArt(K, ArtString1)
						ElseIf Item.fiart.ToString.Trim <> "" Then
							.SetDummyArt(K, "fiart: " & Item.fiart.ToString.Trim)
						End If
					End If
					If Datenarx.ID_Alter.HasValue Then .ID_Alter = Datenarx.ID_Alter.Value
					If Datenarx.ID_Einheit.HasValue Then .ID_Einheit = Datenarx.ID_Einheit.Value
					If Datenarx.ID_Nachweistyp.HasValue Then .ID_Nachweistyp = Datenarx.ID_Nachweistyp.Value
					If Datenarx.ID_Reproduktion.HasValue Then .ID_Reproduktion = Datenarx.ID_Reproduktion.Value
					If Datenarx.ID_Verhalten.HasValue Then .ID_Verhalten = Datenarx.ID_Verhalten.Value
					If Datenarx.ID_Geschlecht.HasValue Then .Zusatz.Geschlecht = Datenarx.ID_Geschlecht.Value
					If Datenarx.MappingBemerkung.Trim <> "" Then
						.Add_Bemerkung(Datenarx.MappingBemerkung.Trim, "")
					End If
					If MultiImport.Add_Beobachtung(Importdaten) Then
						ImportStat.WorkStep(True, False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					Else
						ImportStat.WorkStep(False, False)
						If Not _Progress Is Nothing Then
							_Progress.Value = ImportStat.NumDone
							System.Windows.Forms.Application.DoEvents()
						End If
					End If
					Importdaten = Nothing
				End With
			End If
		Next Item
		' Writes the new observations still buffered after the last item.
		MultiImport.Flush()
	End Sub

#End Region

	Public Sub New(ByVal Application As clsApplication)
		Me.Application = Application
	End Sub

	''' <summary>
	''' Only a confirmed Yes takes effect. The loop stops at its next item check, and the REST
	''' client is told to stop any download still running.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
			WorkState = clsEnums.eImportState.CancelQuestioned
			REST.CancelRequested = True
		End If
	End Sub

	''' <summary>
	''' Returns True if the GUID is in either the live-record or the trash snapshot, after
	''' normalizing it to standard format.
	''' </summary>
	Private Function ExistsBeobachtung(ByVal GUID_Daten As String) As Boolean
		If _List_GUID_Daten.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True
		If _List_GUID_Trash.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True
		Return False
	End Function

	''' <summary>
	''' Checks only the deletion snapshot, which is loaded from the GUID_DR column of
	''' tblDeletedRecords.
	''' </summary>
	Private Function IsDeletedBeobachtung(ByVal GUID_Daten As String) As Boolean
		If _List_GUID_Deleted.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True
		Return False
	End Function

End Class
