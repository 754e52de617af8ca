' Imports observation records (Beobachtungen) into the database, from either a DataTable or a list
' of DotSpatial features, and writes them through a clsMultiImport batch writer. StartImport
' checks the state and the connection, opens an optional progress window and calls ImportData.
' ImportData resets the caches, builds the detail-field maps from Properties.FieldMapping and then
' walks the source rows in ImportFromDataTable or ImportFromFeatureList. For each row the loop
' fixes the record GUID, resolves the location (GetCoordsFromDataRow or GetCoordsFromFeature),
' fills the remaining fields (SetDataFromRow, ImportDetails) and hands rows without errors to
' MultiImport, which is flushed at the end or on cancel. Per-run dictionaries cache the lookups of
' species, places, observers, sources, collections, atlases and reference values, so a repeated
' source value reaches the database once; ClearData empties them before and after each run.
Option Explicit On

#Region " Imports "

Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions

#End Region

''' <summary>
''' Callers must assign Properties, and normally GUID_User and GUID_Import, before StartImport,
''' because the constructor leaves Properties as Nothing. One instance runs one import at a time:
''' StartImport refuses to start unless WorkState is NoImport, and ImportData sets InProgress before
''' doing any work.
''' </summary>
Public Class clsImport_File_Beobachtungen

#Region " Private Structures "

	''' <summary>
	''' Location result shared by GetCoordsFromDataRow, GetCoordsFromFeature and the two row loops.
	''' x and y hold WGS84 degrees after any projection and stay Nothing when the source gave none.
	''' A non-empty GUID_Ort means the row was matched to an existing place. HasError means the
	''' message was already logged. IsEmpty marks a row with no location at all.
	''' </summary>
	Private Structure udtCoords

		''' <summary>
		''' Nullable, so the code can tell "not given" (Nothing) apart from a real coordinate; the
		''' loops only build a find point when both values are present and non-zero.
		''' </summary>
		Dim x As Nullable(Of Double)
		Dim y As Nullable(Of Double)
		''' <summary>
		''' Map sheet (MTB) and quadrant (MTBQ) from the table columns; GetCoordsFromDataRow fills
		''' them, derives one from the other and falls back to them only when no coordinate pair
		''' exists.
		''' </summary>
		Dim MTB As Nullable(Of Integer)
		Dim MTBQ As Nullable(Of Integer)
		Dim Raster As String
		Dim GUID_Ort As String
		Dim HasError As Boolean
		Dim IsEmpty As Boolean

		''' <summary>
		''' Taken from the tolerance column through ValueMapping or from
		''' Properties.Standard_ID_Toleranz; the loops create a free find point only when it is
		''' greater than zero.
		''' </summary>
		Dim ID_Toleranz As BaseClasses.clsEnums.eToleranz
		Dim Biotop As String
		Dim Region As String
		Dim Hoehe As Nullable(Of Integer)
		Dim Ortsbezeichnung As String

	End Structure

#End Region

#Region " Private Variables "

	''' <summary>
	''' Trimmed by the GUID_User setter and copied onto every observation the loops create.
	''' </summary>
	Private _GUID_User As String = ""
	''' <summary>
	''' Trimmed by the GUID_Import setter and stamped onto every observation, and onto every
	''' observer, source, collection and atlas record that this import creates.
	''' </summary>
	Private _GUID_Import As String = ""
	''' <summary>
	''' Created lazily by the MultiImport property and never reset by ClearData, so a later run on
	''' the same instance keeps the settings chosen at its creation.
	''' </summary>
	Private _MultiImport As clsMultiImport = Nothing
	Private _ImportTargetFields As clsImportTargetFields

	''' <summary>
	''' Cache of loaded places keyed by the standardised GUID and filled by the Ort property.
	''' ClearData does not empty it, so loaded places live as long as this object.
	''' </summary>
	Private _Orte As New Generic.Dictionary(Of String, clsOrt)
	''' <summary>
	''' Maps numeric group numbers from the source to GUIDs generated here. ClearData does not clear
	''' it, so the same number yields the same GUID across rows and across runs of this instance.
	''' </summary>
	Private _ID_Group As New Generic.Dictionary(Of Integer, String)
	''' <summary>
	''' Species name lookup, loaded by the ArtLookup property and released by ClearData and on a
	''' failed import.
	''' </summary>
	Private _ArtLookup As clsArtStringLookup = Nothing

	''' <summary>
	''' Cache for GetIDArt: trimmed source text to species ID. An ID of 0 is stored as well, so text
	''' that matched nothing is not searched again.
	''' </summary>
	Private _Mapping_Arten_Founded As New Generic.Dictionary(Of String, Integer)
	''' <summary>
	''' Place name (trimmed, lower case) to the GUID_Ort found by name, synonym or number. An empty
	''' result is stored too, so an unknown name is queried only once per run.
	''' </summary>
	Private _Mapping_Orte_Founded As New Generic.Dictionary(Of String, String)
	''' <summary>
	''' Shared by the observer, determiner and checked-by columns. The key is the trimmed,
	''' upper-cased source text; the value is the standardised GUID that was found or created.
	''' </summary>
	Private _Mapping_Beobachter_Founded As New Generic.Dictionary(Of String, String)
	''' <summary>
	''' Same key and value scheme as the observer cache, here and in the next two fields for
	''' Herkunft, Sammlung and Atlas.
	''' </summary>
	Private _Mapping_Herkunft_Founded As New Generic.Dictionary(Of String, String)
	Private _Mapping_Sammlung_Founded As New Generic.Dictionary(Of String, String)
	Private _Mapping_Atlas_Founded As New Generic.Dictionary(Of String, String)

	''' <summary>
	''' Source column names mapped to user-defined detail fields; ImportDetails turns each column
	''' name into the caption of a free detail.
	''' </summary>
	Private _DetailFields_User As New Generic.List(Of String)
	''' <summary>
	''' Source column name, spelled as in Import_DataTable, to the standard detail field definition
	''' whose ID_DT decides how ImportDetails converts the cell.
	''' </summary>
	Private _DetailFields_Standard As New Generic.Dictionary(Of String, clsDetailField)

	''' <summary>
	''' Cache for IsValidRefListValue that holds rejected values only. The key joins table, user
	''' field, value and species with "|"; the value is the error message.
	''' </summary>
	Private _ValidRefListValues As New Generic.Dictionary(Of String, String)

	''' <summary>
	''' Declared WithEvents so _Progress_CancelClicked receives the cancel click. It is Nothing when
	''' ShowProgress is off or after the window was closed, hence the null-conditional calls
	''' throughout.
	''' </summary>
	Private WithEvents _Progress As Standard.Components.Forms.frmProgress

	''' <summary>
	''' GUIDs already present in the data, trash and deleted-records tables, loaded by ImportData
	''' only when a GUID_Daten column is mapped. The existence checks rely on this: without that
	''' mapping the GUID read from a row is always empty, so the checks are never reached.
	''' </summary>
	Private _List_GUID_Daten As Generic.List(Of String) = Nothing
	Private _List_GUID_Trash As Generic.List(Of String) = Nothing
	Private _List_GUID_Deleted As Generic.List(Of String) = Nothing

#End Region

#Region " Public Events "

	''' <summary>
	''' Raised by ImportData after a run that reached its end without being cancelled.
	''' </summary>
	Public Event WorkDone()
	''' <summary>
	''' Raised from a row loop after the user confirmed cancelling and the rows already handed to
	''' MultiImport were flushed.
	''' </summary>
	Public Event WorkCanceled()

#End Region

#Region " Private Properties "

	Private ReadOnly Property ImportTargetFields As clsImportTargetFields
		Get
			' Built on first access with the current Application.
			If _ImportTargetFields Is Nothing Then
				_ImportTargetFields = New clsImportTargetFields(Application)
			End If

			Return _ImportTargetFields
		End Get
	End Property

	Private ReadOnly Property MultiImport As clsMultiImport
		Get
			' Created on first use, which happens in a row loop, so Properties must be set by
			' then. The flush interval and bulk mode are fixed here, and UpdateOrtsdaten is
			' switched on only in Ort_Update mode; later changes to CreateOrtszuordnung do not
			' reach an existing instance.
			If _MultiImport Is Nothing Then
				_MultiImport = New clsMultiImport(Application)
				_MultiImport.FlushIntervall_MultiInsert = 100
				_MultiImport.AllowBulkImport = True

				If Properties.CreateOrtszuordnung = BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_Update Then
					_MultiImport.UpdateOrtsdaten = True
				End If

			End If

			Return _MultiImport
		End Get
	End Property

	Private ReadOnly Property Ort(ByVal GUID_Ort As String) As clsOrt
		Get
			' The key is standardised so that the same place written in different GUID formats
			' shares one entry. Callers test ID_Ort = 0 to learn that no such place exists.
			If Not _Orte.ContainsKey(clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) Then
				Dim oOrt As New clsOrt(Application, GUID_Ort, False)
				_Orte.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Ort), oOrt)
			End If

			Return _Orte.Item(clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
		End Get
	End Property

	Private ReadOnly Property ArtLookup As clsArtStringLookup
		Get
			' The lookup is loaded once per run, since ClearData drops the instance at the start
			' and end of each run.
			If _ArtLookup Is Nothing Then
				_ArtLookup = New clsArtStringLookup(Application)
				_ArtLookup.Load(True, False)
			End If

			Return _ArtLookup
		End Get
	End Property

#End Region

#Region " Automatische Eigenschaften "

	''' <summary>
	''' Collects the row errors of every run. Nothing in this class clears it, so entries accumulate
	''' when one instance imports more than once.
	''' </summary>
	Public ReadOnly Property ImportErrors As Generic.List(Of Standard.Components.clsLogItem)
	''' <summary>
	''' Counters and information notes; StartImport resets NumToWork and NumDone at the start of
	''' each run, and the loops add notes for skipped rows.
	''' </summary>
	Public ReadOnly Property ImportStat As clsImportStat


	Public Property Application As BaseClasses.clsApplication
	Public Property Properties As clsImport_File_Beobachtungen_Properties
	Public Property ShowProgress As Boolean

	''' <summary>
	''' NoImport while idle, InProgress during ImportData, CancelQuestioned after the user confirmed
	''' cancelling. The row loops read the backing field _WorkState before each row.
	''' </summary>
	Public Property WorkState As clsEnums.eImportState

#End Region

#Region " Nur lesende Eigenschaften "

	Public ReadOnly Property NumToWork As Integer
		Get
			' Filled from the row count of Properties.Import_DataTable, also for a feature import.
			Return ImportStat.NumToWork
		End Get
	End Property

	Public ReadOnly Property NumWorkDone As Integer
		Get
			Return ImportStat.NumDone
		End Get
	End Property

#End Region


	Public Property GUID_User As String
		Get
			Return _GUID_User
		End Get
		Set(value As String)
			' Trim is called on the value, so it must not be Nothing.
			_GUID_User = value.Trim
		End Set
	End Property

	Public Property GUID_Import As String
		Get
			Return _GUID_Import
		End Get
		Set(value As String)
			_GUID_Import = value.Trim
		End Set
	End Property

	''' <summary>
	''' Returns Cancel without doing anything when a run is active or no connection exists;
	''' otherwise it resets the counters, shows the progress window and runs ImportData. An
	''' exception from ImportData is logged as an error on row 0 and turned into Cancel. A run the
	''' user cancelled also returns Successful, because ImportData returns True once the loop has
	''' left; only the WorkCanceled event tells the two outcomes apart.
	''' </summary>
	Public Function StartImport() As clsEnums.eImportResult
		Try
			If WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel

			If Application.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel


			' The total comes from Import_DataTable even when features are imported, so the table
			' must be set in both modes.
			ImportStat.NumToWork = Properties.Import_DataTable.Rows.Count
			ImportStat.NumDone = 0

			If ShowProgress Then
				' The window's cancel button only changes WorkState through
				' _Progress_CancelClicked; the loop notices the change at its next row.
				_Progress = New Standard.Components.Forms.frmProgress(False)

				With _Progress
					.AllowCancel = True
					.Title = Application.Version.AppTitle

					.MinValue = 0
					.MaxValue = NumToWork
					.Value = 0
					.Increment = 1

					.InfoText = "Daten werden importiert... Bitte warten..."

					.Show(Application.System.MainWindow)
					.Refresh()
				End With

				' Lets the window paint before the long import starts on the same thread.
				System.Windows.Forms.Application.DoEvents()
			End If


			'Import der Daten
			If Not ImportData() Then Return clsEnums.eImportResult.Cancel

			Return clsEnums.eImportResult.Successful
		Catch ex As Exception
			' Row 0 marks an error that is not tied to a source row. The inner message is appended
			' because ImportData wraps the real cause in its own exception.
			AddImportError(Nothing, 0, "", "", ex.Message & If(ex.InnerException IsNot Nothing, " (" & ex.InnerException.Message & ")", ""))
			Return clsEnums.eImportResult.Cancel
		Finally
			' Runs after every outcome; the window may already have been closed by ImportData or
			' by the cancel path.
			_Progress?.CloseProgress()
			_Progress?.Dispose()
			_Progress = Nothing

		End Try
	End Function

	''' <summary>
	''' Needs an open connection and transaction; every lookup below passes that transaction. The
	''' order is: reset the shared and local caches, preload existing record GUIDs if needed, build
	''' the detail-field maps, run the row loop for features or table, then raise WorkDone unless
	''' the run was cancelled. Any exception resets the state and is rethrown wrapped, and ClearData
	''' runs in every case.
	''' </summary>
	Private Function ImportData() As Boolean
		Dim oDetailField As clsDetailField

		Try
			If Application.Database.OLEDBConnection Is Nothing Then Return False
			If Application.Database.OLEDBTransaction Is Nothing Then Return False

			' Set before any work, so a second StartImport during this run is refused.
			WorkState = clsEnums.eImportState.InProgress


			'Globale Dictionarys bereinigen
			Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)					'Explorer 
			' These shared caches are cleared so that observer, source, collection and atlas
			' lookups start from the database state; the GetGUID... functions clear them again
			' after storing a new record for the same reason.
			Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Herkunft)					'Explorer 
			Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Sammlung)					'Importmodul
			Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Atlas)					    'Importmodul

			'Lokale Optimierung
			ClearData()

			'Wird eine GUID_Daten im Import übernommen, dann werden schon beim Start des Imports die GUIDs aus der Datenbank eingelesen
			If GetMappingFields("GUID_Daten").Count > 0 Then
				' Loaded once, so the per-row checks in ExistsBeobachtung and IsDeletedBeobachtung
				' are list lookups instead of queries; in tblDeletedRecords the column is GUID_DR.
				_List_GUID_Daten = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDaten", "GUID_Daten")
				_List_GUID_Trash = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblTrash", "GUID_Daten")
				_List_GUID_Deleted = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDeletedRecords", "GUID_DR")
			End If

			'###############################################################################################################################################################################################################################################################
			'Nachbearbeitung der Daten
			'Pruefung der Felder der Beobachtung und bereitstellen der Mappingvariablen
			'###############################################################################################################################################################################################################################################################

			'Verknuepfung erzeugen --> Mapping vom Ziel zur Quelle
			For Each oItem As KeyValuePair(Of String, clsImportTargetField) In Properties.FieldMapping
				' FieldMapping is keyed by source column. Only detail-field targets are handled
				' here; all other targets are read per row through GetMappingFields.
				Select Case oItem.Value.FieldType
					Case BaseClasses.clsEnums.eImportTargetFieldType.Zusatz_UserField
						'Zielfeldname steht schon richtig dar, der muss nur noch vom Mapping eingetragen werden
						_DetailFields_User.Add(oItem.Value.CaptionImportFile)

					Case BaseClasses.clsEnums.eImportTargetFieldType.Zusatz_StandardField, BaseClasses.clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
						' The definition is loaded by ID_UF before its column is looked for, so a
						' mapping to a missing column still loads it once.
						oDetailField = New clsDetailField(Application, oItem.Value.ID_UF)
						'So bekommen wir heraus wie das Feld in der Import-Datatable genannt ist
						Dim sDataField As String = ""
						' Column names are compared trimmed and case-insensitively, and the last
						' matching column wins. The table's own spelling is stored so that
						' oRow.Item finds the column later.
						For Each oColumn As DataColumn In Properties.Import_DataTable.Columns
							If oColumn.ColumnName.Trim.ToUpper = oItem.Key.Trim.ToUpper Then
								sDataField = oColumn.ColumnName
							End If
						Next

						' A mapping whose column is not in the table is left out rather than
						' failing every row.
						If sDataField.Trim = "" Then Continue For
						_DetailFields_Standard.Add(sDataField, oDetailField)

				End Select
			Next

			'###############################################################################################################################################################################################################################################################
			'Es kann entweder über eine DB-Tabelle/Excel-Tabelle oder aber über ein VektorLayer importiert werden
			If Not Properties.Import_Features Is Nothing Then
				' Import_Features takes precedence: when it is set, the DataTable rows are not
				' walked.
				ImportFromFeatureList()
			Else
				ImportFromDataTable()
			End If

			'###############################################################################################################################################################################################################################################################
			If WorkState <> clsEnums.eImportState.NoImport Then
				WorkState = clsEnums.eImportState.NoImport

				_Progress?.CloseProgress()
				_Progress = Nothing

				RaiseEvent WorkDone()
			End If

			Return True
		Catch ex As Exception
			' State is reset and the species lookup released before rethrowing, so the instance
			' can start again; StartImport turns the exception into an import error.
			WorkState = clsEnums.eImportState.NoImport

			_Progress?.CloseProgress()
			_Progress = Nothing

			_ArtLookup?.Clear()
			_ArtLookup = Nothing

			Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
		Finally
			'Variablen zerstören...
			ClearData()

			_Progress?.CloseProgress()
			_Progress?.Dispose()
			_Progress = Nothing
		End Try
	End Function

	''' <summary>
	''' Empties the per-run caches and GUID lists and releases the species lookup. It leaves the
	''' place cache, the group map, MultiImport, ImportErrors and ImportStat untouched. ImportData
	''' calls it at the start and in its Finally block.
	''' </summary>
	Public Sub ClearData()
		'Lokale Optimierung
		_Mapping_Arten_Founded?.Clear()
		_Mapping_Atlas_Founded?.Clear()
		_Mapping_Beobachter_Founded?.Clear()
		_Mapping_Herkunft_Founded?.Clear()
		_Mapping_Orte_Founded?.Clear()
		_Mapping_Sammlung_Founded?.Clear()


		_DetailFields_Standard?.Clear()
		_DetailFields_User?.Clear()

		_ValidRefListValues?.Clear()

		_List_GUID_Trash = Nothing
		_List_GUID_Deleted = Nothing
		_List_GUID_Daten = Nothing

		_ArtLookup?.Clear()
		_ArtLookup = Nothing
	End Sub


	''' <summary>
	''' Only clears the per-run data; the progress window and MultiImport are left as they are.
	''' </summary>
	Public Sub Dispose()
		'Variablen zerstören...
		ClearData()
	End Sub


	''' <summary>
	''' Decides whether a reference-list ID may be used for this species. Stage one, for Alter,
	''' Nachweistyp, Reproduktion, Verhalten and Einheiten only, reads column
	''' Flag_&lt;ID_Kategorie&gt; of the value's row: category 3 and value 7 read Flag_3 where the
	''' key field equals 7, and NULL counts as 0, meaning not allowed. Stage two asks
	''' InvalidRefListItems with category, group, species and Bundesland. Only rejections are
	''' cached, so an accepted value is checked again on the next row.
	''' </summary>
	Private Function IsValidRefListValue(ByVal ID_Art As Integer, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal Table As Tables.clsTables.eTables, ByVal ID_UF As Integer, ByVal RefListValue As Integer, ByRef ErrorMsg As String) As Boolean
		' ID_Kategorie and ID_Gruppe are not part of the key; within a run they follow from
		' ID_Art, which is.
		Dim sKey As String = CStr(Table) & "|" & ID_UF & "|" & RefListValue & "|" & ID_Art

		' A cached entry is a rejection and is returned with the message stored for it.
		If _ValidRefListValues.ContainsKey(sKey) Then
			ErrorMsg = _ValidRefListValues.Item(sKey)
			If ErrorMsg.Trim = "" Then
				Return True
			Else
				Return False
			End If
		End If

		Dim oTable As Tables.clsTable
		Dim bOK As Boolean

		'Prüfen der Abhängigkeit einer Refliste von der Kategorie
		oTable = New Tables.clsTable(Table)
		Select Case Table
			Case Tables.clsTables.eTables.tblAlter,
				 Tables.clsTables.eTables.tblNachweistyp,
				 Tables.clsTables.eTables.tblReproduktion,
				 Tables.clsTables.eTables.tblVerhalten,
				 Tables.clsTables.eTables.tblEinheiten
				' With no category, no value of these five tables passes; this is the case for
				' every row whose species could not be resolved.
				If ID_Kategorie = 0 Then
					bOK = False
				Else
					' CBool of the flag decides; a missing row or NULL becomes 0 through NZ and
					' therefore rejects the value.
					bOK = CBool(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Flag_" & ID_Kategorie, oTable.TableName, oTable.KeyFieldName & "=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
				End If

			Case Else
				' Tables without category flags skip stage one and go straight to the list of
				' invalid items.
				bOK = True
		End Select


		If Not bOK Then
			Select Case Table
				Case Tables.clsTables.eTables.tblAlter
					' The display text of the value is fetched only to build a readable message;
					' an empty text gives the generic message instead.
					Dim sValue As String = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Altersdefinition", "tblAlter", "ID_Alter=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim

					If sValue <> "" Then
						ErrorMsg = "Der Wert «" & sValue & "» im Feld Alter ist für die angegebene Kategorie nicht gültig."
					Else
						ErrorMsg = "Der Wert im Feld Alter ist nicht gültig."
					End If

				Case Tables.clsTables.eTables.tblNachweistyp
					Dim sValue As String = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Nachweistyp", "tblNachweistyp", "ID_Nachweistyp=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim

					If sValue <> "" Then
						ErrorMsg = "Der Wert «" & sValue & "» im Feld Nachweistyp ist für die angegebene Kategorie nicht gültig."
					Else
						ErrorMsg = "Der Wert im Feld Nachweistyp ist nicht gültig."
					End If

				Case Tables.clsTables.eTables.tblReproduktion
					Dim sValue As String = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Reproduktion=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim

					If sValue <> "" Then
						ErrorMsg = "Der Wert «" & sValue & "» im Feld Reproduktion ist für die angegebene Kategorie nicht gültig."
					Else
						ErrorMsg = "Der Wert im Feld Reproduktion ist nicht gültig."
					End If

				Case Tables.clsTables.eTables.tblVerhalten
					Dim sValue As String = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Verhalten", "tblVerhalten", "ID_Verhalten=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim

					If sValue <> "" Then
						ErrorMsg = "Der Wert «" & sValue & "» im Feld Verhalten ist für die angegebene Kategorie nicht gültig."
					Else
						ErrorMsg = "Der Wert im Feld Verhalten ist nicht gültig."
					End If

				Case Tables.clsTables.eTables.tblEinheiten
					Dim sValue As String = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Einheit", "tblEinheiten", "ID_Einheit=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim

					If sValue <> "" Then
						ErrorMsg = "Der Wert «" & sValue & "» im Feld Einheit ist für die angegebene Kategorie nicht gültig."
					Else
						ErrorMsg = "Der Wert im Feld Einheit ist nicht gültig."
					End If

			End Select

			' The message is cached, so the same table, value and species is not looked up again
			' in this run.
			_ValidRefListValues.Add(sKey, ErrorMsg)
			Return False
		Else
			' Stage two: the rule may also depend on group, species and the configured Bundesland,
			' and the callee fills ErrorMsg when it refuses the value.
			If Not Application.NetObjects.InvalidRefListItems.IsItemValid(Table, RefListValue, ID_Kategorie, ID_Gruppe, ID_Art, Application.System.Bundesland, ErrorMsg) Then
				_ValidRefListValues.Add(sKey, ErrorMsg)
				Return False
			Else
				Return True
			End If
		End If
	End Function

	''' <summary>
	''' Copies every mapped field of one source row onto the observation and returns True when the
	''' row must be skipped. Only a missing or unresolved species and an unusable date set that
	''' result; rejected reference values, unreadable counts and bad details are logged, and the row
	''' is still imported without them. The species is resolved first because its category, group
	''' and ID feed every reference-list check that follows.
	''' </summary>
	Private Function SetDataFromRow(ByVal oRow As System.Data.DataRow, ByVal lDataRow As Integer, ByVal oMultiImport_Beobachtung As clsMultiImport_Beobachtung) As Boolean
		Dim HaveError As Boolean = False
		Dim sTemp As String = ""
		Dim sValue As String = ""
		Dim sErrorMsg As String = ""
		Dim ID_Kategorie As Integer = 0
		Dim ID_Gruppe As Integer = 0
		Dim ID_Art As Integer = 0
		Dim DummyArt_Name As String = ""
		Dim IsNegativnachweis As Boolean = False
		Dim IsNichtKartiert As Boolean = False
		Dim mappingfields As Generic.List(Of String)

		With oMultiImport_Beobachtung

			'########################################################################################################
			'Negativnachweis
			ID_Art = 0
			ID_Kategorie = 0
			DummyArt_Name = ""
			IsNegativnachweis = False
			IsNichtKartiert = False

			' Any of the listed yes-words in the first non-empty mapped column marks a negative
			' record; other text is ignored without an error.
			mappingfields = GetMappingFields("ID_Art_Negativnachweis")
			sTemp = GetValueFromMappingFields(oRow, mappingfields, False)
			If sTemp.Trim = "" Then
				'kein Negativnachweis vorhanden oder Negativnachweis nicht identifizierbar
			Else
				Select Case sTemp.Trim.ToLower
					Case "1", "ja", "true", "x", "negativnachweis"
						IsNegativnachweis = True

					Case Else
						'kein Negativnachweis vorhanden oder Negativnachweis nicht identifizierbar
				End Select
			End If

			'Nicht kartiert
			mappingfields = GetMappingFields("ID_Art_NichtKartiert")
			' Same test for the not-mapped flag, with its own words "nichtkartiert" and "nicht
			' kartiert".
			sTemp = GetValueFromMappingFields(oRow, mappingfields, False)
			If sTemp.Trim = "" Then
				'keine nicht kartierte Art vorhanden
			Else
				Select Case sTemp.Trim.ToLower
					Case "1", "ja", "true", "x", "nichtkartiert", "nicht kartiert"
						IsNichtKartiert = True

					Case Else
						'keine nicht kartierte Art vorhanden
				End Select
			End If


			'########################################################################################################
			'Artangaben ermitteln und prüfen - Damit wird festgestellt, ob es sich um Artbeobachtungen und um Dummys handelt
			mappingfields = GetMappingFields("ID_Art")

			'Es wird das erste gefundene Feld verwendet
			For Each Item As String In mappingfields
				'Prüfen ob das Feld überhaupt importiert wird
				If Not oRow.Table.Columns.Contains(Item) Then Continue For

				' sTemp keeps the value of the last column read, so the choice of message below
				' depends on the last mapped column present in the table, not on the first that
				' had text.
				sTemp = NZ(oRow.Item(Item), "").ToString.Trim
				If sTemp.Trim <> "" Then
					' The text is translated only through Properties.ValueMapping with the key
					' ID_ART|TEXT: " Bufo bufo " looks up "ID_ART|BUFO BUFO". A text without a
					' mapping gives an empty string and leaves ID_Art at 0.
					sValue = GetMappingValue("ID_Art", sTemp)
					If IsNumber(sValue) Then
						ID_Art = CInt(sValue)
					End If

					' For a dummy species the original source text is kept and later passed to
					' SetDummyArt instead of the ID.
					If Application.NetObjects.Functions.IsDummyArt(ID_Art) Then DummyArt_Name = sTemp

					If ID_Art > 0 Then
						Exit For
					End If
				End If
			Next

			' No species: an empty value is logged as an error, while a text without a mapping
			' only gets an information note; both mark the row as skipped.
			If ID_Art = 0 Then
				'Keine ID_Art übergeben
				If sTemp.Trim = "" Then
					AddImportError(oRow, lDataRow, "Art", "", "Es ist keine Artangabe vorhanden.")
					HaveError = True
				Else
					'Skip without Error-Message
					ImportStat.AddInformation("Zeile: " & lDataRow & ": Beobachtung wird übersprungen (Art: " & sTemp & ")")
					HaveError = True
				End If
			End If


			If ID_Art > 0 Then
				' Category and group come from the species data and are reused by every
				' reference-list check below.
				ID_Kategorie = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie
				ID_Gruppe = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe

				If ID_Kategorie = 0 Then
					AddImportError(oRow, lDataRow, "Art", "ID_Art: " & ID_Art, "Es ist keine gültige Artangabe vorhanden.")
					HaveError = True
					' Returns at once, so none of the remaining fields or details are read for
					' such a row.
					Return True
				End If

				.ID_Kategorie = CType(ID_Kategorie, BaseClasses.clsEnums.eKategorie)

				'Negativnachweis, nichtkartiert, Dummybeobachtung oder Artbeobachtung? 
				'Falls kein Negativnachweis, nichtkartiert oder Dummybeobachtung dann Artbeobachtung annehmen
				'Negativnachweis
				If IsNegativnachweis Then
					.SetNegativnachweis(ID_Kategorie, ID_Art)

					'Nicht kartiert
				ElseIf IsNichtKartiert Then
					.SetNichtKartiert(ID_Kategorie, ID_Art)

					'Dummybeobachtung
				ElseIf DummyArt_Name.Trim <> "" Then
					.SetDummyArt(ID_Kategorie, DummyArt_Name)
				Else
					'Artbeobachtung
					.ID_Art = ID_Art
				End If
			End If

			'#################################################################################################################
			'Datum ermitteln und prüfen
			Dim udt As clsFunctions.udtDatum

			' A date error skips the row; the error text was prepared by GetDatum.
			udt = GetDatum(oRow, lDataRow)
			If Not udt.HasError Then
				.Datum = udt.Datum
				.Monat = udt.Monat
				.Jahr = udt.Jahr
			Else
				AddImportError(oRow, lDataRow, udt.ErrorField, udt.ErrorValue, udt.ErrorText)
				HaveError = True
			End If

			'#################################################################################################################
			'Datum_GeprueftAm ermitteln und prüfen
			udt = GetDatum_GeprueftAm(oRow)
			If Not udt.HasError Then
				.Datum_GeprueftAm = udt.Datum
			Else
				ImportStat.AddInformation("Zeile: " & lDataRow & ": Datum_GeprueftAm kann nicht übernommen werden (Wert: " & udt.ErrorValue & ", " & udt.ErrorText & ")")
			End If

			'#################################################################################################################
			'Beobachter / Bestimmer / GeprueftVon ermitteln und prüfen
			.GUID_Beobachter = GetGUIDBeobachter(oRow, "GUID_Beobachter")
			.GUID_Bestimmer = GetGUIDBeobachter(oRow, "GUID_Bestimmer")
			.GUID_GeprueftVon = GetGUIDBeobachter(oRow, "GUID_GeprueftVon")
			.GUID_Herkunft = GetGUIDHerkunft(oRow)
			.GUID_Sammlung = GetGUIDSammlung(oRow)
			.GUID_Atlas = GetGUIDAtlas(oRow)

			.GUID_Import = _GUID_Import


			'#################################################################################################################
			'Nachweistyp prüfen
			sValue = GetMappingValue("ID_Nachweistyp", GetValueFromMappingFields(oRow, GetMappingFields("ID_Nachweistyp"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblNachweistyp, 0, CInt(sValue), sErrorMsg) Then
					.ID_Nachweistyp = CInt(sValue)
				Else
					'####################################################################################
					'Nur Fehler ausgeben, wenn die Art bekannt ist! 
					'####################################################################################
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Nachweistyp", sValue, sErrorMsg)
					End If
				End If
			End If

			'Verhalten prüfen
			sValue = GetMappingValue("ID_Verhalten", GetValueFromMappingFields(oRow, GetMappingFields("ID_Verhalten"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblVerhalten, 0, CInt(sValue), sErrorMsg) Then
					.ID_Verhalten = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Verhalten", sValue, sErrorMsg)
					End If
				End If
			End If


			'Reproduktion prüfen
			sValue = GetMappingValue("ID_Reproduktion", GetValueFromMappingFields(oRow, GetMappingFields("ID_Reproduktion"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblReproduktion, 0, CInt(sValue), sErrorMsg) Then
					.ID_Reproduktion = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Reproduktion", sValue, sErrorMsg)
					End If
				End If
			End If

			'Qualität prüfen
			sValue = GetMappingValue("ID_Qualitaet", GetValueFromMappingFields(oRow, GetMappingFields("ID_Qualitaet"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblQualitaet, 0, CInt(sValue), sErrorMsg) Then
					.ID_Qualitaet = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Qualität", sValue, sErrorMsg)
					End If
				End If
			End If

			'Quartiertyp prüfen
			sValue = GetMappingValue("ID_Quartiertyp", GetValueFromMappingFields(oRow, GetMappingFields("ID_Quartiertyp"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblQuartiertyp, 0, CInt(sValue), sErrorMsg) Then
					.ID_Quartiertyp = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Quartiertyp", sValue, sErrorMsg)
					End If
				End If
			End If

			'Einheit prüfen
			sValue = GetMappingValue("ID_Einheit", GetValueFromMappingFields(oRow, GetMappingFields("ID_Einheit"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblEinheiten, 0, CInt(sValue), sErrorMsg) Then
					.ID_Einheit = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Einheit", sValue, sErrorMsg)
					End If
				End If
			End If

			'AddIn übernehmen
			sValue = GetMappingValue("ID_AddIn", GetValueFromMappingFields(oRow, GetMappingFields("ID_AddIn"), False))
			If IsNumber(sValue) Then
				' The AddIn ID is taken as mapped, without a reference-list check.
				.ID_AddIn = CInt(sValue)
			End If

			'Alter prüfen
			sValue = GetMappingValue("ID_Alter", GetValueFromMappingFields(oRow, GetMappingFields("ID_Alter"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblAlter, 0, CInt(sValue), sErrorMsg) Then
					.ID_Alter = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Alter", sValue, sErrorMsg)
					End If
				End If
			End If

			'Nachweissicherheit
			sValue = GetMappingValue("ID_Nachweissicherheit", GetValueFromMappingFields(oRow, GetMappingFields("ID_Nachweissicherheit"), False))
			If IsNumber(sValue) Then
				' The number passed as ID_UF selects a user list inside tblUserRefList and becomes
				' part of the validation cache key.
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblUserRefList, 67, CInt(sValue), sErrorMsg) Then
					.ID_Nachweissicherheit = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Nachweissicherheit", sValue, sErrorMsg)
					End If
				End If
			End If

			'Nachweissicherheit - Erstbewertung
			sValue = GetMappingValue("ID_Nachweissicherheit_Erst", GetValueFromMappingFields(oRow, GetMappingFields("ID_Nachweissicherheit_Erst"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblUserRefList, 67, CInt(sValue), sErrorMsg) Then
					.ID_Nachweissicherheit_Erst = CInt(sValue)
				Else
					' Unlike the neighbouring lists, a rejected first rating is logged even when
					' no category is known.
					AddImportError(oRow, lDataRow, "Nachweissicherheit (Erstbewertung)", sValue, sErrorMsg)
				End If
			End If

			'Genauigkeit (Datum)
			sValue = GetMappingValue("ID_GenauigkeitDatum", GetValueFromMappingFields(oRow, GetMappingFields("ID_GenauigkeitDatum"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblUserRefList, 65, CInt(sValue), sErrorMsg) Then
					.ID_GenauigkeitDatum = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Genauigkeit (Datum)", sValue, sErrorMsg)
					End If
				End If
			End If

			'Besatz prüfen
			sValue = GetMappingValue("ID_Besatz", GetValueFromMappingFields(oRow, GetMappingFields("ID_Besatz"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblBesatz, 0, CInt(sValue), sErrorMsg) Then
					.ID_Besatz = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Besatz", sValue, sErrorMsg)
					End If
				End If
			End If

			'Revierstatus
			sValue = GetMappingValue("ID_Revierstatus", GetValueFromMappingFields(oRow, GetMappingFields("ID_Revierstatus"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblRevierstatus, 0, CInt(sValue), sErrorMsg) Then
					.ID_Revierstatus = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Revierstatus", sValue, sErrorMsg)
					End If
				End If
			End If

			'Verwendung
			sValue = GetMappingValue("ID_Verwendung", GetValueFromMappingFields(oRow, GetMappingFields("ID_Verwendung"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblVerwendung, 0, CInt(sValue), sErrorMsg) Then
					.ID_Verwendung = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Verwendung", sValue, sErrorMsg)
					End If
				End If
			End If

			'Herausgabegenauigkeit
			sValue = GetMappingValue("ID_Herausgabegenauigkeit", GetValueFromMappingFields(oRow, GetMappingFields("ID_Herausgabegenauigkeit"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblHerausgabegenauigkeit, 0, CInt(sValue), sErrorMsg) Then
					.ID_Herausgabegenauigkeit = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Herausgabegenauigkeit", sValue, sErrorMsg)
					End If
				End If
			End If

			'GUID_Group
			'Hier kann neben einer GUID auch eine Ganzahl übergeben werden
			sValue = GetValueFromMappingFields(oRow, GetMappingFields("GUID_Group"), False)
			If IsNumber(sValue) Then
				If Not _ID_Group.ContainsKey(CInt(sValue)) Then _ID_Group.Add(CInt(sValue), Guid.NewGuid.ToString)

				If _ID_Group.ContainsKey(CInt(sValue)) Then
					.GUID_Group = _ID_Group.Item(CInt(sValue))
				End If
			End If

			If clsGlobalFunctions.IsGUID(sValue) Then
				.GUID_Group = sValue
			End If

			'########################################################
			'Folgende Felder können bzw. werden nicht übernommen:
			'.Schluessel
			'########################################################

			.Zusatz.WeitereBeobachter = GetValueFromMappingFields(oRow, GetMappingFields("WeitereBeobachter"), True, ", ")
			.Quelle = GetValueFromMappingFields(oRow, GetMappingFields("Quelle"), True, ", ")
			.AnzahlDetails = GetValueFromMappingFields(oRow, GetMappingFields("Details"), True, ", ")
			.Ringnummer = GetValueFromMappingFields(oRow, GetMappingFields("Ringnummer"), True, ", ")
			.Merkmal = GetValueFromMappingFields(oRow, GetMappingFields("Merkmal"), True, ", ")
			.Erfassungsname = GetValueFromMappingFields(oRow, GetMappingFields("Erfassungsname"), True, ", ")
			.Bemerkung = GetValueFromMappingFields(oRow, GetMappingFields("Bemerkung"), True, vbNewLine)

			'Genauigkeit (Anzahl)
			sValue = GetMappingValue("ID_GenauigkeitAnzahl", GetValueFromMappingFields(oRow, GetMappingFields("ID_GenauigkeitAnzahl"), False))
			If IsNumber(sValue) Then
				If IsValidRefListValue(ID_Art, ID_Kategorie, ID_Gruppe, Tables.clsTables.eTables.tblUserRefList, 64, CInt(sValue), sErrorMsg) Then
					.ID_GenauigkeitAnzahl = CInt(sValue)
				Else
					If ID_Kategorie > 0 Then
						AddImportError(oRow, lDataRow, "Genauigkeit (Anzahl)", sValue, sErrorMsg)
					End If
				End If
			End If

			'Anzahl Min/Max
			sValue = GetValueFromMappingFields(oRow, GetMappingFields("Anzahl_Min"), False)
			If sValue.Trim <> "" Then
				If IsNumber(sValue.Trim) Then
					.AnzahlMin = CInt(sValue.Trim)
				Else
					'Anzahl analysieren und Min./Max. ermitteln...
					If Not .SetNewAnzahl(sValue.Trim) Then
						AddImportError(oRow, lDataRow, "Anzahl", sValue, "Kein gültiger Wert für das Feld Anzahl vorhanden.")
					End If
				End If
			End If

			' The maximum is taken only when it is numeric; other text is ignored without a
			' message.
			sValue = GetValueFromMappingFields(oRow, GetMappingFields("Anzahl_Max"), False)
			If IsNumber(sValue.Trim) Then
				.AnzahlMax = CInt(sValue.Trim)
			End If

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlMaennl"), False)
			If IsNumber(sValue) Then
				.AnzahlMaennlich = CInt(sValue)
			End If

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlWeibl"), False)
			If IsNumber(sValue) Then
				.AnzahlWeiblich = CInt(sValue)
			End If

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlBluehend"), False)
			If IsNumber(sValue) Then .AnzahlBluehend = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlNichtBluehend"), False)
			If IsNumber(sValue) Then .AnzahlNichtBluehend = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlJuvenil"), False)
			If IsNumber(sValue) Then .AnzahlJuvenil = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlAdult"), False)
			If IsNumber(sValue) Then .AnzahlAdult = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlTFJuvenil"), False)
			If IsNumber(sValue) Then .AnzahlTFJuvenil = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlTFAdult"), False)
			If IsNumber(sValue) Then .AnzahlTFAdult = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlWFMaennl"), False)
			If IsNumber(sValue) Then .AnzahlWFMaennl = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlWFWeibl"), False)
			If IsNumber(sValue) Then .AnzahlWFWeibl = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlGeschJuvenil"), False)
			If IsNumber(sValue) Then .AnzahlGeschJuvenil = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlGeschAdult"), False)
			If IsNumber(sValue) Then .AnzahlGeschAdult = CInt(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("AnzahlGeschGesamt"), False)
			If IsNumber(sValue) Then .AnzahlGeschGesamt = CInt(sValue)

			' Decimal points become commas before CDbl_DE, so "12.5" and "12,5" both give 12.5.
			sValue = GetValueFromMappingFields(oRow, GetMappingFields("Masse"), False).Replace(".", ",")
			If IsNumber(sValue) Then .Masse = CDbl_DE(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("LenUnterarm"), False).Replace(".", ",")
			If IsNumber(sValue) Then .LenUnterarm = CDbl_DE(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("Len5Finger"), False).Replace(".", ",")
			If IsNumber(sValue) Then .Len5Finger = CDbl_DE(sValue)

			sValue = GetValueFromMappingFields(oRow, GetMappingFields("LenDaumen"), False).Replace(".", ",")
			If IsNumber(sValue) Then .LenDaumen = CDbl_DE(sValue)

			'Allochthonie
			sValue = GetMappingValue("Allochthonie", GetValueFromMappingFields(oRow, GetMappingFields("Allochthonie"), False))
			If IsNumber(sValue) Then
				.Allochthonie = CBool(sValue)
			Else
				sValue = GetValueFromMappingFields(oRow, GetMappingFields("Allochthonie"), False)
				Select Case sValue.Trim.ToLower
					Case "1", "ja", "wahr", "true", "x"
						.Allochthonie = True

					Case Else
				End Select
			End If


			' Details come last; their errors are logged but do not change the return value.
			Call ImportDetails(oRow, lDataRow, oMultiImport_Beobachtung)
		End With


		Return HaveError
	End Function

	''' <summary>
	''' Adds the user and standard detail values of one row; empty cells are skipped. User columns
	''' become free details named after the column. Standard fields are converted by their data type
	''' ID_DT, and types not listed below are ignored. Any exception, for example a mapped user
	''' column missing from the row's table, is rethrown wrapped and ends the whole import.
	''' </summary>
	Private Sub ImportDetails(ByVal oRow As System.Data.DataRow, ByVal lDataRow As Integer, ByVal oMultiImport_Beobachtung As clsMultiImport_Beobachtung)
		Dim sTemp As String
		Dim sStatement As String

		Try
			'Benutzerfelder übernehmen
			For Each oItem As String In _DetailFields_User
				sTemp = CStr(NZ(oRow.Item(oItem), ""))
				If sTemp.Trim = "" Then Continue For

				' Column "Benutzer_Wetter_am_Morgen" loses the 9-character prefix and becomes the
				' caption "Wetter am Morgen". Both prefixes are tested in turn, so
				' "BENUTZER_DETAIL_X" becomes "X".
				sStatement = oItem.Trim
				If sStatement.Trim.ToUpper.StartsWith("BENUTZER_") Then sStatement = sStatement.Substring(9)
				If sStatement.Trim.ToUpper.StartsWith("DETAIL_") Then sStatement = sStatement.Substring(7)

				' User details pass ID 0 with a caption, whereas the standard details below pass
				' their ID_UF and an empty or yes/no caption.
				oMultiImport_Beobachtung.Add_Detail(0, sStatement.Replace("_", " ").Trim, sTemp.Trim)
			Next

			'Standarddetailfelder übernehmen
			For Each oItem As KeyValuePair(Of String, clsDetailField) In _DetailFields_Standard
				sTemp = CStr(NZ(oRow.Item(oItem.Key), ""))
				If sTemp.Trim = "" Then Continue For

				Select Case oItem.Value.ID_DT
					'DT_Text
					'DT_MultiCheckBox
					Case 1, 13, 14
						oMultiImport_Beobachtung.Add_Detail(oItem.Value.ID_UF, "", sTemp.Trim)

					'DT_Datum
					Case 5
						' IsDate and CDate follow the current culture; the value is stored in the
						' fixed form dd.MM.yyyy.
						If IsDate(sTemp.Trim) Then
							oMultiImport_Beobachtung.Add_Detail(oItem.Value.ID_UF, "", CDate(sTemp.Trim).ToString("dd.MM.yyyy"))
						Else
							AddImportError(oRow, lDataRow, "Detail: " & oItem.Key, sTemp, "Kein gültiges Datum vorhanden.")
						End If

					'DT_Uhrzeit
					Case 7
						If IsDate(sTemp.Trim) Then
							' Only the time of day is kept, as HH:mm in 24-hour form.
							oMultiImport_Beobachtung.Add_Detail(oItem.Value.ID_UF, "", CDate(sTemp.Trim).ToString("HH:mm"))
						Else
							AddImportError(oRow, lDataRow, "Detail: " & oItem.Key, sTemp, "Keine gültige Uhrzeit vorhanden.")
						End If

					'DT_Numerisch
					Case 3
						If IsNumber(sTemp) Then
							oMultiImport_Beobachtung.Add_Detail(oItem.Value.ID_UF, "", sTemp.Trim)
						Else
							AddImportError(oRow, lDataRow, "Detail: " & oItem.Key, sTemp, "Kein numerischer Wert vorhanden.")
						End If

					'DT_JaNeinBox
					Case 9
						' German and English yes/no words are normalised to 1 or 0 first; "ja" or
						' "nein" is passed as the caption together with the value.
						If sTemp.Trim.ToLower = "ja" Then sTemp = "1"
						If sTemp.Trim.ToLower = "true" Then sTemp = "1"
						If sTemp.Trim.ToLower = "wahr" Then sTemp = "1"

						If sTemp.Trim.ToLower = "nein" Then sTemp = "0"
						If sTemp.Trim.ToLower = "false" Then sTemp = "0"
						If sTemp.Trim.ToLower = "falsch" Then sTemp = "0"

						Select Case sTemp.Trim.ToLower
							Case "0"
								oMultiImport_Beobachtung.Add_Detail(oItem.Value.ID_UF, "nein", sTemp.Trim)

							Case "1"
								oMultiImport_Beobachtung.Add_Detail(oItem.Value.ID_UF, "ja", sTemp.Trim)

							Case Else
								'Fehler erzeugen!
								AddImportError(oRow, lDataRow, "Detail: " & oItem.Key, sTemp, "Kein ja/nein Wert vorhanden.")
						End Select

					'DT_RefList,
					Case 11
						' Reference-list details are translated through ValueMapping with the key
						' USERFIELD_<ID_UF>|TEXT; a text without a mapping is passed on as an
						' empty value.
						sTemp = GetMappingValue("UserField_" & oItem.Value.ID_UF, sTemp)
						oMultiImport_Beobachtung.Add_Detail(oItem.Value.ID_UF, "", sTemp.Trim)

				End Select
			Next

		Catch ex As Exception
			Throw New Exception("Der Import von Beobachtungsdetails in die Datenbank war nicht erfolgreich.", ex)
		End Try
	End Sub

	''' <summary>
	''' 	Ueber Feature-Liste importieren
	''' </summary>
	Private Sub ImportFromFeatureList()
		' Row loop for features: each feature's DataRow supplies the attribute fields and its
		' geometry the coordinate. Per row it checks for cancel, decides the record GUID, skips
		' records already deleted or present, fills location and fields, and adds rows without
		' errors to MultiImport. lDataRow counts from 1 and includes skipped rows, so messages
		' match the position in the source.
		Dim oActData As clsMultiImport_Beobachtung
		Dim bError As Boolean = False
		Dim udtCoord As udtCoords
		Dim lDataRow As Integer = 0
		Dim sGUID_Daten As String = ""

		For Each oFeature As DotSpatial.Data.Feature In Properties.Import_Features
			' Checked before each row. The rows already accepted are flushed, the window closes
			' and WorkCanceled is raised; ImportData then sees NoImport and raises no WorkDone.
			If _WorkState = clsEnums.eImportState.CancelQuestioned Then
				MultiImport.Flush()
				_WorkState = clsEnums.eImportState.NoImport

				_Progress?.CloseProgress()
				_Progress?.Dispose()
				_Progress = Nothing

				RaiseEvent WorkCanceled()
				Exit Sub
			End If

			lDataRow += 1
			bError = False
			sGUID_Daten = ""

			'Die Ermittlung der GUID_Daten erfolgt aus:
			'Übergebene GUID, wenn gültige GUID vorhanden, sonst erzeugen wir eine neue GUID
			sGUID_Daten = GetValueFromMappingFields(oFeature.DataRow, GetMappingFields("GUID_Daten"), False)
			If Not clsGlobalFunctions.IsGUID(sGUID_Daten.Trim) Then
				sGUID_Daten = Guid.NewGuid.ToString
			Else
				' Deleted records are tested first and counted as done without success, so a
				' record deleted in this database is not imported again.
				If IsDeletedBeobachtung(sGUID_Daten) Then
					ImportStat.AddInformation("Zeile: " & lDataRow & ": Beobachtung bereits gelöscht (GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(sGUID_Daten) & ")")

					ImportStat.WorkStep(False, False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
					Continue For
				End If

				' A GUID found in the data or trash table is skipped and noted as already present.
				If ExistsBeobachtung(sGUID_Daten) Then
					ImportStat.AddInformation("Zeile: " & lDataRow & ": Beobachtung bereits vorhanden (GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(sGUID_Daten) & ")")

					ImportStat.WorkStep(False, False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
					Continue For
				End If
			End If

			' One new observation object per row, released after it was handed to MultiImport.
			oActData = New clsMultiImport_Beobachtung(Application, sGUID_Daten)

			With oActData
				.Flag_LastImport = True

				.GUID_User = _GUID_User
			End With

			udtCoord = GetCoordsFromFeature(oFeature, lDataRow)

			' With a matched place, the place's data are copied. SetGUID_Ort receives True in
			' create-if-missing mode and False in update mode; other modes assign no place.
			If Not udtCoord.HasError Then
				If udtCoord.GUID_Ort.Trim <> "" Then
					Select Case Properties.CreateOrtszuordnung
						Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_CreateIfNotExistDontUpdate
							oActData.SetGUID_Ort(udtCoord.GUID_Ort, True)

						Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_Update
							oActData.SetGUID_Ort(udtCoord.GUID_Ort, False)
					End Select

					oActData.ID_Toleranz = CInt(udtCoord.ID_Toleranz)
					oActData.MTB = udtCoord.MTB
					oActData.MTBQ = udtCoord.MTBQ
					oActData.Raster = udtCoord.Raster

					oActData.xWGS84 = CDbl(udtCoord.x)
					oActData.yWGS84 = CDbl(udtCoord.y)

					oActData.Ortsbezeichnung = udtCoord.Ortsbezeichnung
				Else
					'Der Fundpunkt wird nur übernommen, wenn eine Ortzuordnung nicht erfolgt ist!
					If udtCoord.x IsNot Nothing AndAlso udtCoord.x <> 0 AndAlso udtCoord.y IsNot Nothing AndAlso udtCoord.y <> 0 AndAlso udtCoord.ID_Toleranz > 0 Then
						If Not oActData.SetNewFundpunkt(CDbl(udtCoord.x), CDbl(udtCoord.y), 4326, udtCoord.ID_Toleranz) Then
							AddImportError(oFeature.DataRow, lDataRow, "Koordinate", "X: " & udtCoord.x.ToString & ", Y: " & udtCoord.y.ToString, "Die angegebenen Werte können nicht verwendet werden. (X: " & udtCoord.x.ToString & ", Y: " & udtCoord.y.ToString & ")")
							bError = True
						End If


					ElseIf udtCoord.MTB IsNot Nothing AndAlso udtCoord.MTB > 0 Then
						If Not oActData.SetNewFundpunktTK25(CInt(udtCoord.MTB), udtCoord.Raster) Then
							AddImportError(oFeature.DataRow, lDataRow, "MTB/MTBQ/Raster", "", "Die angegebenen Werte können nicht verwendet werden.")
							bError = True
						End If

					ElseIf udtCoord.IsEmpty Then
						oActData.xWGS84 = 0
						oActData.yWGS84 = 0
						oActData.ID_Toleranz = 1

						ImportStat.AddInformation("Zeile: " & lDataRow & ": Beobachtung besitzt keine Koordinate (GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(sGUID_Daten) & ")")
					End If
				End If

				' Set for every row whose location had no error, after whichever branch above ran.
				oActData.Biotop = udtCoord.Biotop
				oActData.Region = udtCoord.Region
				oActData.Hoehe = udtCoord.Hoehe
				oActData.Ortsbezeichnung = udtCoord.Ortsbezeichnung
			End If

			' Or, not OrElse: SetDataFromRow always runs, so its field errors are logged even when
			' the location already failed.
			bError = SetDataFromRow(oFeature.DataRow, lDataRow, oActData) Or bError

			' Skipped rows still advance the progress, so the bar reaches its maximum; DoEvents
			' lets a cancel click be handled between rows.
			If bError Then
				ImportStat.WorkStep(False, False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone

					System.Windows.Forms.Application.DoEvents()
				End If
			Else
				' Rows are only handed to MultiImport here. The Flush after the loop, or the one
				' at a cancel, writes them.
				If MultiImport.Add_Beobachtung(oActData) Then
					' Accepted rows are counted with WorkStep(True, …); a row MultiImport refuses
					' is counted with False and logged as not created.
					ImportStat.WorkStep(True, False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
				Else
					ImportStat.WorkStep(False, False)
					AddImportError(oFeature.DataRow, lDataRow, "", "", "Die Beobachtung konnte nicht erzeugt werden.")
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
				End If

				oActData = Nothing

			End If
		Next

		'Alles fertig machen
		MultiImport.Flush()
	End Sub

	''' <summary>
	''' 	Ueber DB-View bzw. DataTable importieren
	''' </summary>
	Private Sub ImportFromDataTable()
		' Same row loop as ImportFromFeatureList, over Import_DataTable; the location comes from
		' the configured X/Y, EPSG and map-sheet columns through GetCoordsFromDataRow.
		Dim oActData As clsMultiImport_Beobachtung
		Dim bError As Boolean = False
		Dim udtCoord As udtCoords
		Dim lDataRow As Integer = 0
		Dim sGUID_Daten As String = ""
		Dim sXText As String = ""
		Dim sYText As String = ""

		For Each oRow As System.Data.DataRow In Properties.Import_DataTable.Rows
			' Same cancel handling as in the feature loop: flush the accepted rows, reset the
			' state, close the window, raise WorkCanceled.
			If _WorkState = clsEnums.eImportState.CancelQuestioned Then
				MultiImport.Flush()
				_WorkState = clsEnums.eImportState.NoImport

				_Progress?.CloseProgress()
				_Progress?.Dispose()
				_Progress = Nothing

				RaiseEvent WorkCanceled()
				Exit Sub
			End If

			lDataRow += 1
			bError = False
			sGUID_Daten = ""

			'Die Ermittlung der GUID_Daten erfolgt aus:
			'Übergebene GUID, wenn gültige GUID vorhanden, sonst erzeugen wir eine neue GUID
			sGUID_Daten = GetValueFromMappingFields(oRow, GetMappingFields("GUID_Daten"), False)
			' A missing or malformed GUID is replaced by a new one; only a valid GUID from the
			' source is tested against the existing records.
			If Not clsGlobalFunctions.IsGUID(sGUID_Daten.Trim) Then
				sGUID_Daten = Guid.NewGuid.ToString
			Else
				If IsDeletedBeobachtung(sGUID_Daten) Then
					ImportStat.AddInformation("Zeile: " & lDataRow & ": Beobachtung bereits gelöscht (GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(sGUID_Daten) & ")")

					ImportStat.WorkStep(False, False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
					Continue For
				End If

				If ExistsBeobachtung(sGUID_Daten) Then
					ImportStat.AddInformation("Zeile: " & lDataRow & ": Beobachtung bereits vorhanden (GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(sGUID_Daten) & ")")

					ImportStat.WorkStep(False, False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
					Continue For
				End If
			End If

			oActData = New clsMultiImport_Beobachtung(Application, sGUID_Daten)

			With oActData
				.Flag_LastImport = True

				.GUID_User = _GUID_User
			End With

			sXText = ""
			sYText = ""

			' The raw X/Y texts, with "." replaced by ",", are kept only for the error messages;
			' the numbers themselves are parsed in GetCoordsFromDataRow.
			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_X) Then
				sXText = CStr(NZ(oRow.Item(Properties.FieldName_X).ToString.Replace(".", ","), ""))
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Y) Then
				sYText = CStr(NZ(oRow.Item(Properties.FieldName_Y).ToString.Replace(".", ","), ""))
			End If

			udtCoord = GetCoordsFromDataRow(oRow, lDataRow, sXText, sYText)

			If Not udtCoord.HasError Then
				' A matched place takes precedence over any coordinate or map sheet in the same
				' row.
				If udtCoord.GUID_Ort.Trim <> "" Then
					Select Case Properties.CreateOrtszuordnung
						Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_CreateIfNotExistDontUpdate
							oActData.SetGUID_Ort(udtCoord.GUID_Ort, True)

						Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_Update
							oActData.SetGUID_Ort(udtCoord.GUID_Ort, False)
					End Select

					oActData.ID_Toleranz = CInt(udtCoord.ID_Toleranz)
					oActData.MTB = udtCoord.MTB
					oActData.MTBQ = udtCoord.MTBQ
					oActData.Raster = udtCoord.Raster

					oActData.xWGS84 = CDbl(udtCoord.x)
					oActData.yWGS84 = CDbl(udtCoord.y)

					oActData.Ortsbezeichnung = udtCoord.Ortsbezeichnung
				Else
					'Der Fundpunkt wird nur übernommen, wenn eine Ortzuordnung nicht erfolgt ist!
					If udtCoord.x IsNot Nothing AndAlso udtCoord.x <> 0 AndAlso udtCoord.y IsNot Nothing AndAlso udtCoord.y <> 0 AndAlso udtCoord.ID_Toleranz > 0 Then
						' The error shows the source texts rather than the projected numbers, so
						' the user sees what the file contained.
						If Not oActData.SetNewFundpunkt(CDbl(udtCoord.x), CDbl(udtCoord.y), 4326, udtCoord.ID_Toleranz) Then
							AddImportError(oRow, lDataRow, "Koordinate", "X: " & sXText & ", Y: " & sYText, "Die angegebenen Werte können nicht verwendet werden. (X: " & sXText & ", Y: " & sYText & ")")
							bError = True
						End If


					ElseIf udtCoord.MTB IsNot Nothing AndAlso udtCoord.MTB > 0 Then
						If Not oActData.SetNewFundpunktTK25(CInt(udtCoord.MTB), udtCoord.Raster) Then
							AddImportError(oRow, lDataRow, "MTB/MTBQ/Raster", "", "Die angegebenen Werte können nicht verwendet werden.")
							bError = True
						End If

					ElseIf udtCoord.IsEmpty Then
						oActData.xWGS84 = 0
						oActData.yWGS84 = 0
						oActData.ID_Toleranz = 1

						ImportStat.AddInformation("Zeile: " & lDataRow & ": Beobachtung besitzt keine Koordinate (GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(sGUID_Daten) & ")")
					End If
				End If

				oActData.Biotop = udtCoord.Biotop
				oActData.Region = udtCoord.Region
				oActData.Hoehe = udtCoord.Hoehe
				oActData.Ortsbezeichnung = udtCoord.Ortsbezeichnung
			End If

			' As in the feature loop, field errors are collected even after a location error,
			' because Or evaluates both sides.
			bError = SetDataFromRow(oRow, lDataRow, oActData) Or bError

			If bError Then
				ImportStat.WorkStep(False, False)
				If Not _Progress Is Nothing Then
					_Progress.Value = ImportStat.NumDone

					System.Windows.Forms.Application.DoEvents()
				End If
			Else
				' Add_Beobachtung only buffers the record; the Flush after the loop writes it.
				If MultiImport.Add_Beobachtung(oActData) Then
					ImportStat.WorkStep(True, False)
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
				Else
					ImportStat.WorkStep(False, False)
					AddImportError(oRow, lDataRow, "", "", "Die Beobachtung konnte nicht erzeugt werden.")
					If Not _Progress Is Nothing Then
						_Progress.Value = ImportStat.NumDone

						System.Windows.Forms.Application.DoEvents()
					End If
				End If

				oActData = Nothing

			End If
		Next

		'Alles fertig machen
		MultiImport.Flush()
	End Sub


	''' <summary>
	''' Resolves the atlas column to a standardised GUID, creating a new atlas when a name is
	''' unknown. A GUID is used only if the in-memory list has a German value for it; a name is
	''' looked up in the same list. A found record that is flagged deleted and carries a
	''' GUID_Replace is redirected to that replacement. Results are cached by the upper-case text.
	''' </summary>
	Private Function GetGUIDAtlas(ByVal oRow As System.Data.DataRow) As String
		Try
			Dim sTemp As String = GetValueFromMappingFields(oRow, GetMappingFields("GUID_Atlas"), False)

			If sTemp.Trim = "" Then Return ""
			If _Mapping_Atlas_Founded.ContainsKey(sTemp.Trim.ToUpper) Then Return _Mapping_Atlas_Founded.Item(sTemp.Trim.ToUpper)


			Dim sGUID As String
			Dim sReplace As String

			If clsGlobalFunctions.IsGUID(sTemp) Then
				sReplace = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Atlas, sTemp.Trim, BaseClasses.clsEnums.eSprache.German)
				' An unknown GUID yields no atlas instead of a new record; this empty result is
				' not cached, so the lookup repeats for each such row.
				If sReplace.Trim = "" Then Return ""

				' Only rows with Flag_Deleted=1 are read, so an active atlas keeps its own GUID
				' and a deleted one without replacement keeps its GUID too.
				sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblAtlas", "Flag_Deleted=1 AND GUID_Atlas=" & clsGlobalFunctions.FormatGUID(sTemp.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
				If Not clsGlobalFunctions.GUID_Empty(sGUID) Then
					_Mapping_Atlas_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sGUID))

					Return clsGlobalFunctions.FormatGUID_Std(sGUID)
				Else
					_Mapping_Atlas_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sTemp.Trim))

					Return clsGlobalFunctions.FormatGUID_Std(sTemp.Trim)
				End If

			Else
				' Non-GUID text is treated as an atlas name and searched in the in-memory list.
				sReplace = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Atlas, sTemp.Trim)
				If clsGlobalFunctions.IsGUID(sReplace) Then
					sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblAtlas", "Flag_Deleted=1 AND GUID_Atlas=" & clsGlobalFunctions.FormatGUID(sReplace.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
					If Not clsGlobalFunctions.GUID_Empty(sGUID) Then
						_Mapping_Atlas_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sGUID))

						Return clsGlobalFunctions.FormatGUID_Std(sGUID)
					Else
						_Mapping_Atlas_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sReplace.Trim))

						Return clsGlobalFunctions.FormatGUID_Std(sReplace.Trim)
					End If

				Else
					' A new atlas named after the source text is stored and tagged with
					' GUID_Import. A successful store clears the in-memory list so later name
					' lookups find the new record; the new GUID is cached whatever Store returns.
					Dim oAtlas As New clsAtlas(Application, sTemp.Trim, "")
					oAtlas.GUID_Import = GUID_Import

					If oAtlas.Store(False) Then
						Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Atlas)
					End If

					_Mapping_Atlas_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(oAtlas.GUID_Atlas))

					Return clsGlobalFunctions.FormatGUID_Std(oAtlas.GUID_Atlas)
				End If
			End If

		Catch ex As Exception
			Throw New Exception("Das Ermitteln eines Atlases war nicht erfolgreich.", ex)
		End Try
	End Function

	''' <summary>
	''' Same resolution as GetGUIDAtlas for collections in tblSammlung, without the wrapping
	''' exception, so a failure reaches ImportData unchanged.
	''' </summary>
	Private Function GetGUIDSammlung(ByVal oRow As System.Data.DataRow) As String
		Dim sTemp As String = GetValueFromMappingFields(oRow, GetMappingFields("GUID_Sammlung"), False)

		If sTemp.Trim = "" Then Return ""
		If _Mapping_Sammlung_Founded.ContainsKey(sTemp.Trim.ToUpper) Then Return _Mapping_Sammlung_Founded.Item(sTemp.Trim.ToUpper)


		Dim sGUID As String
		Dim sReplace As String

		If clsGlobalFunctions.IsGUID(sTemp) Then
			sReplace = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Sammlung, sTemp.Trim, BaseClasses.clsEnums.eSprache.German)
			' An unknown collection GUID gives an empty result and is looked up again on the next
			' row.
			If sReplace.Trim = "" Then Return ""

			sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblSammlung", "Flag_Deleted=1 AND GUID_Sammlung=" & clsGlobalFunctions.FormatGUID(sTemp.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
			If Not clsGlobalFunctions.GUID_Empty(sGUID) Then
				_Mapping_Sammlung_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sGUID))

				Return clsGlobalFunctions.FormatGUID_Std(sGUID)
			Else
				_Mapping_Sammlung_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sTemp.Trim))

				Return clsGlobalFunctions.FormatGUID_Std(sTemp.Trim)
			End If

		Else
			sReplace = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Sammlung, sTemp.Trim)
			If clsGlobalFunctions.IsGUID(sReplace) Then
				sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblSammlung", "Flag_Deleted=1 AND GUID_Sammlung=" & clsGlobalFunctions.FormatGUID(sReplace.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
				If Not clsGlobalFunctions.GUID_Empty(sGUID) Then
					_Mapping_Sammlung_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sGUID))

					Return clsGlobalFunctions.FormatGUID_Std(sGUID)
				Else
					_Mapping_Sammlung_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sReplace.Trim))

					Return clsGlobalFunctions.FormatGUID_Std(sReplace.Trim)
				End If

			Else
				' New collections are tagged with GUID_Import like the other records of this run.
				Dim oSammlung As New clsSammlung(Application, sTemp.Trim, "")
				oSammlung.GUID_Import = GUID_Import

				If oSammlung.Store(False) Then
					Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Sammlung)
				End If

				_Mapping_Sammlung_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(oSammlung.GUID_Sammlung))

				Return clsGlobalFunctions.FormatGUID_Std(oSammlung.GUID_Sammlung)
			End If
		End If
	End Function

	''' <summary>
	''' Same resolution scheme for sources in tblHerkunft: GUID known to the in-memory list, name
	''' found in it, or a new record, each with the deleted-record replacement check.
	''' </summary>
	Private Function GetGUIDHerkunft(ByVal oRow As System.Data.DataRow) As String
		Dim sTemp As String = GetValueFromMappingFields(oRow, GetMappingFields("GUID_Herkunft"), False)

		If sTemp.Trim = "" Then Return ""
		If _Mapping_Herkunft_Founded.ContainsKey(sTemp.Trim.ToUpper) Then
			Return _Mapping_Herkunft_Founded.Item(sTemp.Trim.ToUpper)
		End If

		Dim sGUID As String
		Dim sReplace As String

		If IsGUID(sTemp) Then
			sReplace = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herkunft, sTemp.Trim, BaseClasses.clsEnums.eSprache.German)
			' An unknown source GUID gives an empty result without creating a record.
			If sReplace.Trim = "" Then Return ""

			sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblHerkunft", "Flag_Deleted=1 AND GUID_Herkunft=" & FormatGUID(sTemp.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
			If Not GUID_Empty(sGUID) Then
				_Mapping_Herkunft_Founded.Add(sTemp.Trim.ToUpper, FormatGUID_Std(sGUID))

				Return FormatGUID_Std(sGUID)
			Else
				_Mapping_Herkunft_Founded.Add(sTemp.Trim.ToUpper, FormatGUID_Std(sTemp.Trim))

				Return FormatGUID_Std(sTemp.Trim)
			End If

		Else
			sReplace = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Herkunft, sTemp.Trim)
			If IsGUID(sReplace) Then
				sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblHerkunft", "Flag_Deleted=1 AND GUID_Herkunft=" & FormatGUID(sReplace.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
				If Not GUID_Empty(sGUID) Then
					_Mapping_Herkunft_Founded.Add(sTemp.Trim.ToUpper, FormatGUID_Std(sGUID))

					Return FormatGUID_Std(sGUID)
				Else
					_Mapping_Herkunft_Founded.Add(sTemp.Trim.ToUpper, FormatGUID_Std(sReplace.Trim))

					Return FormatGUID_Std(sReplace.Trim)
				End If

			Else
				' The new source is named after the source text and cached under it, so later rows
				' with the same text reuse it.
				Dim oHerkunft As New clsHerkunft(Application, sTemp.Trim, "")
				oHerkunft.GUID_Import = GUID_Import

				If oHerkunft.Store(False) Then
					Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Herkunft)
				End If

				_Mapping_Herkunft_Founded.Add(sTemp.Trim.ToUpper, FormatGUID_Std(oHerkunft.GUID_Herkunft))

				Return FormatGUID_Std(oHerkunft.GUID_Herkunft)
			End If
		End If
	End Function

	''' <summary>
	''' Resolves one of the person columns named by MappingFieldName. GUIDs and exact names are
	''' handled as for atlases. An unknown name is normalised by OptimizeBeobachterName unless
	''' Properties.EscapeOptimizeBeobachterNames is set, looked up again, and only then created. The
	''' cache key stays the raw source text, so later rows with the same spelling skip all of this.
	''' </summary>
	Private Function GetGUIDBeobachter(ByVal oRow As System.Data.DataRow, ByVal MappingFieldName As String) As String
		Dim sTemp As String = GetValueFromMappingFields(oRow, GetMappingFields(MappingFieldName), False)

		If sTemp.Trim = "" Then Return ""
		If _Mapping_Beobachter_Founded.ContainsKey(sTemp.Trim.ToUpper) Then Return _Mapping_Beobachter_Founded.Item(sTemp.Trim.ToUpper)

		Dim sGUID As String
		Dim sOptimized As String
		Dim sReplace As String


		If clsGlobalFunctions.IsGUID(sTemp) Then
			sReplace = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, sTemp.Trim, BaseClasses.clsEnums.eSprache.German)
			' An unknown observer GUID yields no observer rather than a new record.
			If sReplace.Trim = "" Then Return ""

			sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblBeobachter", "Flag_Deleted=1 AND GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(sTemp.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
			If Not clsGlobalFunctions.GUID_Empty(sGUID) Then
				_Mapping_Beobachter_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sGUID))

				Return clsGlobalFunctions.FormatGUID_Std(sGUID)
			Else
				_Mapping_Beobachter_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sTemp.Trim))

				Return clsGlobalFunctions.FormatGUID_Std(sTemp.Trim)
			End If

		Else
			sReplace = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, sTemp.Trim)
			If clsGlobalFunctions.IsGUID(sReplace) Then
				sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblBeobachter", "Flag_Deleted=1 AND GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(sReplace.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
				If Not clsGlobalFunctions.GUID_Empty(sGUID) Then
					_Mapping_Beobachter_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sGUID))

					Return clsGlobalFunctions.FormatGUID_Std(sGUID)
				Else
					_Mapping_Beobachter_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sReplace.Trim))

					Return clsGlobalFunctions.FormatGUID_Std(sReplace.Trim)
				End If

			Else
				'Hier Option für Umwandeln des Namens und neue Optionen!!!
				If Not Properties.EscapeOptimizeBeobachterNames Then
					sOptimized = Application.NetObjects.Functions.OptimizeBeobachterName(sTemp.Trim)
				Else
					sOptimized = sTemp
				End If

				' The normalised name gets its own lookup before a new observer is created, so
				' spelling variants that normalise to an existing name reuse that record.
				sReplace = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, sOptimized.Trim)
				If clsGlobalFunctions.IsGUID(sReplace) Then
					sGUID = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblBeobachter", "Flag_Deleted=1 AND GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(sReplace.Trim, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
					If Not clsGlobalFunctions.GUID_Empty(sGUID) Then
						_Mapping_Beobachter_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sGUID))

						Return clsGlobalFunctions.FormatGUID_Std(sGUID)
					Else
						_Mapping_Beobachter_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(sReplace.Trim))

						Return clsGlobalFunctions.FormatGUID_Std(sReplace.Trim)
					End If

				Else

					' The new observer carries the normalised name; after a successful Store the
					' in-memory list is cleared, so the next lookup finds it.
					Dim oBeobachter As New clsBeobachter(Application, sOptimized.Trim, "", "")
					oBeobachter.GUID_Import = GUID_Import

					If oBeobachter.Store(False, False) Then
						Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
					End If

					_Mapping_Beobachter_Founded.Add(sTemp.Trim.ToUpper, clsGlobalFunctions.FormatGUID_Std(oBeobachter.GUID_Beobachter))

					Return clsGlobalFunctions.FormatGUID_Std(oBeobachter.GUID_Beobachter)
				End If
			End If
		End If
	End Function

	''' <summary>
	''' Parses the check date from its mapped column alone, without day, month, year or time parts.
	''' Any error is labelled with the field "Datum", and an exception becomes an error result
	''' instead of propagating.
	''' </summary>
	Private Function GetDatum_GeprueftAm(ByVal oRow As System.Data.DataRow) As clsFunctions.udtDatum
		Dim sDatum As String = ""

		Try
			sDatum = GetValueFromMappingFields(oRow, GetMappingFields("Datum_GeprueftAm"), False)
			Dim udt As clsFunctions.udtDatum = Application.NetObjects.Functions.GetDatumFromExcelString(sDatum, "", "", "", "")

			If udt.HasError Then udt.ErrorField = "Datum"

			Return udt
		Catch e As Exception
			Return New clsFunctions.udtDatum With {.HasError = True, .ErrorText = "Es ist ein Fehler in der Bearbeitung aufgetreten."}
		End Try
	End Function

	''' <summary>
	''' Builds the observation date from a full date text and/or separate day, month, year, time,
	''' hour and minute columns, and lets GetDatumFromExcelString combine them; its result, error or
	''' not, is returned as is. The StringBuilder only lists the given parts for the message used
	''' when an exception occurs.
	''' </summary>
	Private Function GetDatum(ByVal oRow As System.Data.DataRow, ByVal lDataRow As Integer) As clsFunctions.udtDatum
		Dim sDatum As String = ""
		Dim sTag As String = ""
		Dim sMonat As String = ""
		Dim sJahr As String = ""
		Dim sUhrzeit As String = ""
		Dim sStunde As String = ""
		Dim sMinute As String = ""

		Dim oSB As New StringBuilder
		Dim udt As clsFunctions.udtDatum


		Try
			'#########################################################################################################
			'Zuerst die einzelnen Felder abrufen
			sDatum = GetValueFromMappingFields(oRow, GetMappingFields("Datum"), False)
			sTag = GetValueFromMappingFields(oRow, GetMappingFields("Tag"), False)
			sMonat = GetValueFromMappingFields(oRow, GetMappingFields("Monat"), False)
			sJahr = GetValueFromMappingFields(oRow, GetMappingFields("Jahr"), False)
			sUhrzeit = GetValueFromMappingFields(oRow, GetMappingFields("Uhrzeit"), False)
			sStunde = GetValueFromMappingFields(oRow, GetMappingFields("Stunde"), False)
			sMinute = GetValueFromMappingFields(oRow, GetMappingFields("Minute"), False)

			'Die Uhrzeit auf plausible Werte prüfen
			If sUhrzeit.Trim = "0:00" Or sUhrzeit.Trim = "00:00" Then sUhrzeit = ""

			If sUhrzeit.Trim <> "" Then
				' The time is tested by appending it to a fixed date; text that does not parse as
				' a time is dropped instead of failing the date.
				If Not IsDate("01.01.2000 " & sUhrzeit) Then
					sUhrzeit = ""
				End If
			End If

			If sUhrzeit.Trim = "" Then
				' Fallback to separate columns: hour 7 and minute 5 give "7:5", hour 14 alone
				' gives "14:00"; a minute without an hour is ignored.
				If IsNumber(sStunde) And IsNumber(sMinute) Then
					sUhrzeit = CInt(sStunde) & ":" & CInt(sMinute)

				ElseIf IsNumber(sStunde) Then
					sUhrzeit = CInt(sStunde) & ":00"
				End If
			End If


			If sDatum.Trim <> "" Then oSB.Append("Datum: " & sDatum)
			If sTag.Trim <> "" Then
				If oSB.Length > 0 Then oSB.Append(", ")
				oSB.Append("Tag: " & sTag)
			End If

			If sMonat.Trim <> "" Then
				If oSB.Length > 0 Then oSB.Append(", ")
				oSB.Append("Monat: " & sMonat)
			End If

			If sJahr.Trim <> "" Then
				If oSB.Length > 0 Then oSB.Append(", ")
				oSB.Append("Jahr: " & sJahr)
			End If

			'#########################################################################################################
			'Datum ermitteln
			udt = Application.NetObjects.Functions.GetDatumFromExcelString(sDatum, sTag, sMonat, sJahr, sUhrzeit)

			Return udt

		Catch e As Exception
			udt = New clsFunctions.udtDatum()
			udt.HasError = True
			udt.ErrorField = "Datum"
			' ErrorValue holds only the full date text, even when the parts came from separate
			' columns.
			udt.ErrorValue = sDatum

			If oSB.Length > 0 Then
				udt.ErrorText = "Es konnte kein gültiges Datum ermittelt werden (" & oSB.ToString & ")."
			Else
				udt.ErrorText = "Es konnte kein gültiges Datum ermittelt werden."
			End If

			Return udt
		End Try
	End Function

	''' <summary>
	''' Turns species text into a valid species ID. A number known to ArtLookup goes through
	''' GetValidID_Art; otherwise the text is searched by name in all categories, and a hit also
	''' goes through GetValidID_Art. Every result, 0 included, is cached by the trimmed text, and
	''' this cache is case-sensitive, unlike the others.
	''' </summary>
	Private Function GetIDArt(ByVal sTemp As String) As Integer
		Try

			sTemp = sTemp.Trim

			If sTemp = "" Then Return 0

			Dim iR As Integer
			If _Mapping_Arten_Founded.TryGetValue(sTemp, iR) Then Return iR

			Dim ID_Art As Integer = 0

			If IsNumber(sTemp) Then
				Dim lTemp As Integer = CInt(sTemp)

				If ArtLookup.ContainsID_Art(lTemp) Then
					ID_Art = Application.NetObjects.Functions.GetValidID_Art(Application, lTemp)
				End If
			End If

			'Wurde keine ID_Art gefunden oder ist kein Eintrag vorhanden
			If ID_Art = 0 Then
				'einfach im ArtLookup suchen
				ID_Art = ArtLookup.FindID_Art(sTemp, BaseClasses.clsEnums.eKategorie.Alle, False)

				If ID_Art > 0 Then
					ID_Art = Application.NetObjects.Functions.GetValidID_Art(Application, ID_Art)
				End If
			End If

			_Mapping_Arten_Founded.Add(sTemp, ID_Art)

			Return ID_Art
		Catch e As Exception
			Throw New Exception("Das Ermitteln einer Art war nicht erfolgreich.", e)
		End Try
	End Function

	''' <summary>
	''' Resolves the location of a feature row. In both place-assignment modes it tries the GUID_Ort
	''' column first, then the place-name column; in Ort_Update mode a matched place supplies
	''' everything and the function returns, while the create-if-missing mode keeps the GUID and
	''' still reads the geometry. Otherwise the first coordinate of the geometry, in
	''' Properties.Standard_EPSG, is projected to WGS84 and given a tolerance, and the description,
	''' habitat, region and height columns are read. Errors are logged here and flagged with
	''' HasError.
	''' </summary>
	Private Function GetCoordsFromFeature(ByVal oFeature As DotSpatial.Data.Feature, ByVal lDataRow As Integer) As udtCoords
		Dim udtCoords As udtCoords
		Dim sOrtMakro As String = ""
		Dim sTemp As String = ""
		Dim iEPSG_Source As Integer = 0
		Dim iID_Toleranz As Integer = 0
		Dim dblXSource As Double = 0
		Dim dblYSource As Double = 0

		' Every field is initialised because the callers read all of them, including Trim on the
		' strings.
		udtCoords.x = Nothing
		udtCoords.y = Nothing
		udtCoords.MTB = Nothing
		udtCoords.MTBQ = Nothing
		udtCoords.Raster = ""
		udtCoords.GUID_Ort = ""

		udtCoords.ID_Toleranz = 0

		udtCoords.Biotop = ""
		udtCoords.Region = ""
		udtCoords.Hoehe = Nothing
		udtCoords.Ortsbezeichnung = ""

		udtCoords.HasError = False
		udtCoords.IsEmpty = False

		Try
			Select Case Properties.CreateOrtszuordnung
				Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_CreateIfNotExistDontUpdate,
					BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_Update

					If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_GUID_Ort) Then
						sOrtMakro = CStr(NZ(oFeature.DataRow(Properties.FieldName_GUID_Ort), "")).Trim

						' GetValidGUID also accepts a place ID in this column. A value that loads
						' no place (ID_Ort = 0) is noted, and the row falls back to the name
						' search and the geometry.
						If Not clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
							'Hier kann auch ID_Ort übergeben werden, deswegen diese Funktion nutzen
							sOrtMakro = Application.NetObjects.Functions.GetValidGUID(Application, Tables.clsTables.eTables.tblGeometrie, sOrtMakro)

							If Ort(sOrtMakro).ID_Ort = 0 Then
								'##################################################################################################################
								'GUID_Ort wurde nicht gefunden! -> Bearbeitung als Fundpunkt versuchen...
								ImportStat.AddInformation("Zeile: " & lDataRow & ": Keine gültige GUID_Ort vorhanden (GUID_Ort: " & FormatGUID_Std(CStr(NZ(oFeature.DataRow(Properties.FieldName_GUID_Ort), "")).Trim) & ")")
								sOrtMakro = ""

							End If
						End If
					End If

					' The name search runs only when no place was found by GUID.
					If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_Ortsbezeichnung) AndAlso sOrtMakro.Trim = "" Then
						sTemp = CStr(NZ(oFeature.DataRow(Properties.FieldName_Ortsbezeichnung), "")).Trim

						If sTemp.Trim <> "" Then
							If Not _Mapping_Orte_Founded.ContainsKey(sTemp.Trim.ToLower) Then
								' Three lookups in order: place name, then synonyms, then number,
								' each on non-deleted places with LIKE. On Access both sides are
								' upper-cased; on other systems the comparison is left to the
								' database.
								If clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
									Select Case Application.Database.DBMS
										Case Standard.BaseClasses.Enums.eDBMS.eAccess,
											Standard.BaseClasses.Enums.eDBMS.eAccess
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Ortsbezeichnung))) LIKE UPPER(" & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

										Case Else
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Ortsbezeichnung)) LIKE " & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
									End Select
								End If

								If clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
									Select Case Application.Database.DBMS
										Case Standard.BaseClasses.Enums.eDBMS.eAccess,
											Standard.BaseClasses.Enums.eDBMS.eAccess
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Synonyme))) LIKE UPPER(" & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

										Case Else
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Synonyme)) LIKE " & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
									End Select
								End If

								If clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
									Select Case Application.Database.DBMS
										Case Standard.BaseClasses.Enums.eDBMS.eAccess,
											Standard.BaseClasses.Enums.eDBMS.eAccess
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Nummer))) LIKE UPPER(" & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

										Case Else
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Nummer)) LIKE " & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
									End Select
								End If

								' The outcome, empty or not, is cached under the lower-case name,
								' so each name costs at most three queries per run.
								_Mapping_Orte_Founded.Add(sTemp.Trim.ToLower, sOrtMakro)
							End If

							sOrtMakro = _Mapping_Orte_Founded.Item(sTemp.Trim.ToLower)

						End If
					End If


					'sOrtMakro kann jetzt von oben oder über die Ortsbezeichnung ermittelt worden sein
					If Not clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
						'Für Ortzuordnungen GUID_Ort und ID_Toleranz zurückgeben...
						'KEINE Koordinate!!!
						udtCoords.GUID_Ort = Ort(sOrtMakro).GUID_Ort

						' Only in update mode are the place's values copied and the function left;
						' in the other mode GUID_Ort is set and the coordinate below is still
						' read.
						Select Case Properties.CreateOrtszuordnung
							Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_Update
								udtCoords.Biotop = Ort(sOrtMakro).Biotop
								udtCoords.Hoehe = Ort(sOrtMakro).Hoehe
								udtCoords.ID_Toleranz = Ort(sOrtMakro).ID_Toleranz
								udtCoords.MTB = Ort(sOrtMakro).MTB
								udtCoords.MTBQ = Ort(sOrtMakro).MTBQ
								udtCoords.Raster = Ort(sOrtMakro).Raster
								udtCoords.Region = Ort(sOrtMakro).Region
								udtCoords.x = Ort(sOrtMakro).xWGS84
								udtCoords.y = Ort(sOrtMakro).yWGS84
								udtCoords.Ortsbezeichnung = Ort(sOrtMakro).Ortsbezeichnung

								Return udtCoords
						End Select
					End If
			End Select


			' Features carry no EPSG column, so the configured default is the only source of the
			' system.
			iEPSG_Source = Properties.Standard_EPSG

			If oFeature.Geometry.IsEmpty Then
				udtCoords.x = Nothing
				udtCoords.y = Nothing
			Else
				udtCoords.x = oFeature.Geometry.Coordinate.X
				udtCoords.y = oFeature.Geometry.Coordinate.Y
			End If

			If udtCoords.x IsNot Nothing AndAlso udtCoords.y IsNot Nothing Then
				' 0 means no usable system and is an error; 4326 needs no projection; any other
				' code must be known to CoordSystems and is projected in place by ProjectPoint.
				Select Case iEPSG_Source
					Case 0
						AddImportError(oFeature.DataRow, lDataRow, "EPSG", "0", "Kein gültiger EPSG-Code vorhanden.")
						udtCoords.HasError = True
						Return udtCoords

					Case 4326
						'do nothing

					Case Else
						If Not Application.NetObjects.CoordSystems.IsKnownSystem(iEPSG_Source) Then
							AddImportError(oFeature.DataRow, lDataRow, "EPSG", iEPSG_Source.ToString, "Kein gültiger EPSG-Code vorhanden.")
							udtCoords.HasError = True
							Return udtCoords
						End If

						dblXSource = udtCoords.x.Value
						dblYSource = udtCoords.y.Value

						If Not Application.NetObjects.Projection.ProjectPoint(dblXSource, dblYSource, iEPSG_Source, 4326) Then
							AddImportError(oFeature.DataRow, lDataRow, "Koordinate", "X: " & oFeature.Geometry.Coordinate.X.ToString & ", Y: " & oFeature.Geometry.Coordinate.Y.ToString, "Die angegebene Koordinate kann nicht umgerechnet werden.")
							udtCoords.HasError = True
							Return udtCoords
						End If

						udtCoords.x = dblXSource
						udtCoords.y = dblYSource

				End Select

				'Toleranz prüfen
				iID_Toleranz = 0
				' The tolerance text must appear in ValueMapping under ID_TOLERANZ; a text without
				' a mapping, or a non-numeric result, falls back to
				' Properties.Standard_ID_Toleranz.
				If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_Toleranz) Then
					sTemp = CStr(NZ(oFeature.DataRow(Properties.FieldName_Toleranz), "")).Trim

					sTemp = GetMappingValue("ID_Toleranz", sTemp)

					If IsNumber(sTemp) Then
						iID_Toleranz = CInt(sTemp)
					End If
				End If

				If iID_Toleranz = 0 Then iID_Toleranz = Properties.Standard_ID_Toleranz
				udtCoords.ID_Toleranz = CType(iID_Toleranz, BaseClasses.clsEnums.eToleranz)

			Else
				'keine Koordinate vorhanden
				If oFeature.Geometry.IsEmpty Then
					' Without a geometry the row is an error unless ImportItemsWithoutCoords is
					' set; then zeros are returned with IsEmpty, and the caller stores the row
					' without a location.
					If Properties.ImportItemsWithoutCoords = False Then
						AddImportError(oFeature.DataRow, lDataRow, "Koordinate", "X: fehlt, Y: fehlt", "Es ist keine Koordinate vorhanden.")
						udtCoords.HasError = True
						udtCoords.IsEmpty = True

					Else
						udtCoords.x = 0
						udtCoords.y = 0
						udtCoords.IsEmpty = True
					End If

				Else
					AddImportError(oFeature.DataRow, lDataRow, "Koordinate", "X: " & oFeature.Geometry.Coordinate.X.ToString & ", Y: " & oFeature.Geometry.Coordinate.Y.ToString, "Es kann keine Koordinate ermittelt werden.")
					udtCoords.HasError = True
				End If

				' Returns before the description columns, so a row without coordinates carries no
				' place text.
				Return udtCoords
			End If


			If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_Ortsbezeichnung) Then
				sTemp = CStr(NZ(oFeature.DataRow(Properties.FieldName_Ortsbezeichnung), ""))
				If sTemp.Trim <> "" Then udtCoords.Ortsbezeichnung = sTemp.Trim
			End If

			' The additional description is appended after ", ", or stands alone when no
			' description was given.
			If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_OrtsbezeichnungZusatz) Then
				sTemp = CStr(NZ(oFeature.DataRow(Properties.FieldName_OrtsbezeichnungZusatz), ""))
				If sTemp.Trim <> "" Then
					If udtCoords.Ortsbezeichnung.Trim <> "" Then
						udtCoords.Ortsbezeichnung &= ", " & sTemp.Trim
					Else
						udtCoords.Ortsbezeichnung = sTemp.Trim
					End If
				End If
			End If

			If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_Biotop) Then
				sTemp = CStr(NZ(oFeature.DataRow(Properties.FieldName_Biotop), ""))
				If sTemp.Trim <> "" Then udtCoords.Biotop = sTemp.Trim
			End If

			If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_Region) Then
				sTemp = CStr(NZ(oFeature.DataRow(Properties.FieldName_Region), ""))
				If sTemp.Trim <> "" Then udtCoords.Region = sTemp.Trim
			End If

			If clsGlobalFunctions.ColumnContains(oFeature.DataRow.Table, Properties.FieldName_Hoehe) Then
				' Height "312.7" becomes "312,7", is parsed with CDbl_DE and rounded by CInt to
				' 313; non-numeric text leaves the height empty.
				sTemp = CStr(NZ(oFeature.DataRow(Properties.FieldName_Hoehe), "")).Trim.Replace(".", ",")
				If sTemp.Trim <> "" Then
					If IsNumber(sTemp) Then
						udtCoords.Hoehe = CInt(CDbl_DE(sTemp))
					End If
				End If
			End If


			Return udtCoords
		Catch ex As Exception
			udtCoords.HasError = True

			Throw New Exception("Das Ermitteln einer Koordinate war nicht erfolgreich.", ex)
		End Try
	End Function

	''' <summary>
	''' Table counterpart of GetCoordsFromFeature. After the same place lookup it reads the EPSG
	''' code per row (default Properties.Standard_EPSG), X and Y as decimal numbers or, for the
	''' listed geographic systems, as degree strings, and the map sheet (MTB), quadrant (MTBQ) and
	''' grid (Raster). A coordinate pair wins over the map sheet; with neither, the row has no
	''' location. sXText and sYText appear only in messages.
	''' </summary>
	Private Function GetCoordsFromDataRow(ByVal oRow As System.Data.DataRow, ByVal lDataRow As Integer, ByVal sXText As String, ByVal sYText As String) As udtCoords
		Dim udtCoords As udtCoords
		Dim sOrtMakro As String = ""
		Dim sTemp As String = ""
		Dim iEPSG_Source As Integer = 0
		Dim iID_Toleranz As Integer = 0
		Dim sTitleX As String = ""
		Dim sTitleY As String = ""
		Dim dblXSource As Double = 0
		Dim dblYSource As Double = 0

		udtCoords.x = Nothing
		udtCoords.y = Nothing
		udtCoords.MTB = Nothing
		udtCoords.MTBQ = Nothing
		udtCoords.Raster = ""
		udtCoords.GUID_Ort = ""

		udtCoords.ID_Toleranz = 0

		udtCoords.Biotop = ""
		udtCoords.Region = ""
		udtCoords.Hoehe = Nothing
		udtCoords.Ortsbezeichnung = ""

		udtCoords.HasError = False
		udtCoords.IsEmpty = False

		Try
			'##################################################################################################################################
			'Zuerst die GUID_Ort ermitteln und prüfen --> Koordinate und Toleranzangabe sind Sonderfälle
			Select Case Properties.CreateOrtszuordnung
				Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_CreateIfNotExistDontUpdate,
					BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_Update

					'ID_Ort kann übergeben werden!
					If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_GUID_Ort) Then
						' The column may hold a GUID or, according to the comments here, a place
						' ID; GetValidGUID turns either into a GUID.
						sOrtMakro = CStr(NZ(oRow.Item(Properties.FieldName_GUID_Ort), "")).Trim

						If sOrtMakro.Trim <> "" Then
							'ID_Ort kann u.U. übergeben werden!
							sOrtMakro = Application.NetObjects.Functions.GetValidGUID(Application, Tables.clsTables.eTables.tblGeometrie, sOrtMakro)

							If Ort(sOrtMakro).ID_Ort = 0 Then
								'##################################################################################################################
								'GUID_Ort wurde nicht gefunden! -> Bearbeitung als Fundpunkt versuchen...
								ImportStat.AddInformation("Zeile: " & lDataRow & ": Keine gültige GUID_Ort vorhanden (GUID_Ort: " & FormatGUID_Std(CStr(NZ(oRow.Item(Properties.FieldName_GUID_Ort), "")).Trim) & ")")
								sOrtMakro = ""

							End If
						End If
					End If


					' As in the feature variant, the name search runs only when no place was found
					' through the GUID column.
					If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Ortsbezeichnung) And sOrtMakro.Trim = "" Then
						sTemp = CStr(NZ(oRow.Item(Properties.FieldName_Ortsbezeichnung), "")).Trim

						If sTemp.Trim <> "" Then
							If Not _Mapping_Orte_Founded.ContainsKey(sTemp.Trim.ToLower) Then
								'Nur über Ortsbezeichnung suchen, wenn nicht vorher ein Ort gefunden wurde
								If clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
									Select Case Application.Database.DBMS
										Case Standard.BaseClasses.Enums.eDBMS.eAccess,
											Standard.BaseClasses.Enums.eDBMS.eAccess
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Ortsbezeichnung))) LIKE UPPER(" & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
										Case Else
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Ortsbezeichnung)) LIKE " & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
									End Select

								End If

								If clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
									Select Case Application.Database.DBMS
										Case Standard.BaseClasses.Enums.eDBMS.eAccess,
											Standard.BaseClasses.Enums.eDBMS.eAccess
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Synonyme))) LIKE UPPER(" & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
										Case Else
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Synonyme)) LIKE " & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
									End Select
								End If

								If clsGlobalFunctions.GUID_Empty(sOrtMakro) Then
									Select Case Application.Database.DBMS
										Case Standard.BaseClasses.Enums.eDBMS.eAccess,
											Standard.BaseClasses.Enums.eDBMS.eAccess
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(UPPER(Nummer))) LIKE UPPER(" & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
										Case Else
											sOrtMakro = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND LTRIM(RTRIM(Nummer)) LIKE " & FormatValue(sTemp.Trim, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
									End Select
								End If


								' Empty results are cached too, so a name that matched no place is
								' not queried again in this run.
								_Mapping_Orte_Founded.Add(sTemp.Trim.ToLower, sOrtMakro)
							End If

							sOrtMakro = _Mapping_Orte_Founded.Item(sTemp.Trim.ToLower)

						End If
					End If


					'sOrtMakro kann jetzt von oben oder über die Ortsbezeichnung ermittelt worden sein
					If sOrtMakro.Trim <> "" Then
						'Für Ortzuordnungen GUID_Ort und ID_Toleranz zurückgeben...
						'KEINE Koordinate!!!
						udtCoords.GUID_Ort = Ort(sOrtMakro).GUID_Ort

						Select Case Properties.CreateOrtszuordnung
							Case BaseClasses.clsEnums.eCreateOrtszuordnung.Ort_Update
								udtCoords.Biotop = Ort(sOrtMakro).Biotop
								udtCoords.Hoehe = Ort(sOrtMakro).Hoehe
								udtCoords.ID_Toleranz = Ort(sOrtMakro).ID_Toleranz
								udtCoords.MTB = Ort(sOrtMakro).MTB
								udtCoords.MTBQ = Ort(sOrtMakro).MTBQ
								udtCoords.Raster = Ort(sOrtMakro).Raster
								udtCoords.Region = Ort(sOrtMakro).Region
								udtCoords.x = Ort(sOrtMakro).xWGS84
								udtCoords.y = Ort(sOrtMakro).yWGS84
								udtCoords.Ortsbezeichnung = Ort(sOrtMakro).Ortsbezeichnung

								Return udtCoords
						End Select
					End If
			End Select

			'##################################################################################################################################
			'Die Koordinatenermittlung erfolgt nur, wenn keine GUID_Ort vorhanden ist bzw. abzuleiten ist!
			iEPSG_Source = 0
			' A per-row EPSG column overrides the default; an empty or non-numeric cell uses
			' Properties.Standard_EPSG when that is above 0.
			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_EPSG) Then
				If NZ(oRow.Item(Properties.FieldName_EPSG), "").ToString.Trim <> "" Then
					If IsNumber(NZ(oRow.Item(Properties.FieldName_EPSG), "")) Then
						iEPSG_Source = CInt(NZ(oRow.Item(Properties.FieldName_EPSG), 0))
					End If
				End If
			End If

			If iEPSG_Source = 0 And CInt(Properties.Standard_EPSG) > 0 Then iEPSG_Source = CInt(Properties.Standard_EPSG)

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_X) Then
				If NZ(oRow.Item(Properties.FieldName_X), "").ToString.Trim <> "" Then
					If IsNumber(NZ(oRow.Item(Properties.FieldName_X), "")) Then
						Try
							' Both "." and "," are accepted as decimal separator; a value CDbl_DE
							' cannot read leaves the axis Nothing.
							udtCoords.x = CDbl_DE(NZ(oRow.Item(Properties.FieldName_X).ToString.Replace(".", ","), 0))
						Catch ex As Exception
							'do nothing
						End Try
					End If
				End If
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Y) Then
				If NZ(oRow.Item(Properties.FieldName_Y), "").ToString.Trim <> "" Then
					If IsNumber(NZ(oRow.Item(Properties.FieldName_Y), "")) Then
						Try
							udtCoords.y = CDbl_DE(NZ(oRow.Item(Properties.FieldName_Y).ToString.Replace(".", ","), 0))
						Catch ex As Exception
							'do nothing
						End Try
					End If
				End If
			End If

			' Degree strings are tried only when neither axis parsed as a number and the EPSG code
			' is one of the listed geographic systems.
			If udtCoords.x Is Nothing AndAlso udtCoords.y Is Nothing Then
				Select Case iEPSG_Source
					Case 4178, 4258, 4314, 4326
						If Properties.FieldName_X.Trim <> "" Then
							If NZ(oRow.Item(Properties.FieldName_X), "").ToString.Trim <> "" Then
								sTitleX = CStr(NZ(oRow.Item(Properties.FieldName_X).ToString.Trim, ""))
							End If
						End If

						If Properties.FieldName_Y.Trim <> "" Then
							If NZ(oRow.Item(Properties.FieldName_Y), "").ToString.Trim <> "" Then
								sTitleY = CStr(NZ(oRow.Item(Properties.FieldName_Y).ToString.Trim, ""))
							End If
						End If

						If sTitleX.Trim <> "" Then
							' A "W" makes the longitude negative after the letter is removed;
							' otherwise "E" and "O" are stripped. A result of 0 leads to one more
							' conversion of the untouched text.
							If sTitleX.ToUpper.Contains("W") Then
								udtCoords.x = (-1 * Standard.GIS.clsFunctions.GradString2Dezimalgrad(sTitleX.ToUpper.Replace("W", "").Trim))
							Else
								udtCoords.x = (Standard.GIS.clsFunctions.GradString2Dezimalgrad(sTitleX.ToUpper.Replace("E", "").Replace("O", "").Trim))
							End If

							If udtCoords.x = 0 Then udtCoords.x = Standard.GIS.clsFunctions.GradString2Dezimalgrad(sTitleX.Trim)
						End If

						If sTitleY.Trim <> "" Then
							' Likewise "S" gives a negative latitude, and "N" is stripped
							' otherwise.
							If sTitleY.ToUpper.Contains("S") Then
								udtCoords.y = (-1 * Standard.GIS.clsFunctions.GradString2Dezimalgrad(sTitleY.ToUpper.Replace("S", "").Trim))
							Else
								udtCoords.y = (Standard.GIS.clsFunctions.GradString2Dezimalgrad(sTitleY.ToUpper.Replace("N", "").Trim))
							End If

							If udtCoords.y = 0 Then udtCoords.y = Standard.GIS.clsFunctions.GradString2Dezimalgrad(sTitleY.Trim)
						End If
				End Select
			End If

			'Zuerst die TK25 prüfen und anschließend die EPSG-Prüfung durchführen
			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_MTB) Then
				If NZ(oRow.Item(Properties.FieldName_MTB), "").ToString.Trim <> "" Then
					If IsNumber(NZ(oRow.Item(Properties.FieldName_MTB), "")) Then
						' A non-numeric sheet leaves MTB Nothing, so the map-sheet fallback below
						' does not apply.
						udtCoords.MTB = CInt(NZ(oRow.Item(Properties.FieldName_MTB), 0))
					End If
				End If
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_MTBQ) Then
				If NZ(oRow.Item(Properties.FieldName_MTBQ), "").ToString.Trim <> "" Then
					If IsNumber(NZ(oRow.Item(Properties.FieldName_MTBQ), "")) Then
						udtCoords.MTBQ = CInt(NZ(oRow.Item(Properties.FieldName_MTBQ), 0))
					Else
						sTemp = CStr(NZ(oRow.Item(Properties.FieldName_MTBQ), ""))
						If sTemp.Trim <> "" Then
							' Quadrant letters map to 1 to 4: nw 1, no 2, sw 3, so 4; other text
							' leaves MTBQ unset.
							Select Case sTemp.Trim.ToLower
								Case "nw"
									udtCoords.MTBQ = 1

								Case "no"
									udtCoords.MTBQ = 2

								Case "sw"
									udtCoords.MTBQ = 3

								Case "so"
									udtCoords.MTBQ = 4
							End Select
						End If

					End If
				End If
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Raster) Then
				If NZ(oRow.Item(Properties.FieldName_Raster), "").ToString.Trim <> "" Then
					If IsNumber(NZ(oRow.Item(Properties.FieldName_Raster), "")) Then
						' Raster must be numeric; its first digit becomes the quadrant below.
						udtCoords.Raster = CStr(NZ(oRow.Item(Properties.FieldName_Raster), 0))
					End If
				End If
			End If

			' Exactly one axis given is an error that names the missing axis and shows its source
			' text.
			If Not udtCoords.x Is Nothing OrElse Not udtCoords.y Is Nothing Then
				If udtCoords.x Is Nothing Then
					'Fehlermeldungkann nur bei Ortszuordnung seitens des Benutzer passieren
					AddImportError(oRow, lDataRow, "Koordinate (X)", sXText, "Keine gültige Zahl vorhanden.")
					udtCoords.HasError = True
					Return udtCoords
				End If

				If udtCoords.y Is Nothing Then
					'Fehlermeldung kann nur bei Ortszuordnung seitens des Benutzer passieren
					AddImportError(oRow, lDataRow, "Koordinate (Y)", sYText, "Keine gültige Zahl vorhanden.")
					udtCoords.HasError = True
					Return udtCoords
				End If
			End If


			' From here on both axes are known; they are projected to WGS84 before the tolerance
			' is read.
			If udtCoords.x IsNot Nothing AndAlso udtCoords.y IsNot Nothing Then
				Select Case iEPSG_Source
					Case 0
						AddImportError(oRow, lDataRow, "EPSG", "0", "Kein gültiger EPSG-Code vorhanden.")
						udtCoords.HasError = True
						Return udtCoords

					Case 4326
						'do nothing

					Case Else
						If Not Application.NetObjects.CoordSystems.IsKnownSystem(iEPSG_Source) Then
							AddImportError(oRow, lDataRow, "EPSG", iEPSG_Source.ToString, "Kein gültiger EPSG-Code vorhanden.")
							udtCoords.HasError = True
							Return udtCoords
						End If

						dblXSource = udtCoords.x.Value
						dblYSource = udtCoords.y.Value

						If Not Application.NetObjects.Projection.ProjectPoint(dblXSource, dblYSource, iEPSG_Source, 4326) Then
							AddImportError(oRow, lDataRow, "Koordinate", "X: " & sXText & ", Y: " & sYText, "Die angegebene Koordinate kann nicht umgerechnet werden.")
							udtCoords.HasError = True
							Return udtCoords
						End If

						udtCoords.x = dblXSource
						udtCoords.y = dblYSource

				End Select

				'Toleranz prüfen
				iID_Toleranz = 0
				If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Toleranz) Then
					sTemp = CStr(NZ(oRow.Item(Properties.FieldName_Toleranz), "")).Trim

					sTemp = GetMappingValue("ID_Toleranz", sTemp)

					If IsNumber(sTemp) Then
						iID_Toleranz = CInt(sTemp)
					End If
				End If

				If iID_Toleranz = 0 Then iID_Toleranz = Properties.Standard_ID_Toleranz
				udtCoords.ID_Toleranz = CType(iID_Toleranz, BaseClasses.clsEnums.eToleranz)

			Else
				' Map-sheet fallback when no coordinate pair exists: Raster "23" sets MTBQ to 2;
				' otherwise MTBQ 3 sets Raster "3"; a sheet alone clears both. Without a sheet the
				' row has no location at all.
				If udtCoords.MTB > 0 And udtCoords.Raster.Trim <> "" And IsNumber(udtCoords.Raster.Trim) Then
					udtCoords.MTBQ = CInt(udtCoords.Raster.Trim.Substring(0, 1))

				ElseIf udtCoords.MTB > 0 AndAlso udtCoords.MTBQ > 0 Then
					udtCoords.Raster = udtCoords.MTBQ.ToString

				ElseIf udtCoords.MTB > 0 Then
					udtCoords.MTBQ = 0
					udtCoords.Raster = ""

				Else
					'keine Koordinate vorhanden
					If Properties.ImportItemsWithoutCoords = False Then
						AddImportError(oRow, lDataRow, "Koordinate", "X: fehlt, Y: fehlt", "Es ist keine Koordinate vorhanden.")
						udtCoords.HasError = True
						udtCoords.IsEmpty = True

					Else
						udtCoords.x = 0
						udtCoords.y = 0
						udtCoords.IsEmpty = True
					End If

					' Returns before the description columns, so a row without location carries no
					' place text.
					Return udtCoords
				End If

			End If

			' Description, additional description, habitat, region and height are read only for
			' rows that have a coordinate pair or a map sheet.
			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Ortsbezeichnung) Then
				sTemp = CStr(NZ(oRow.Item(Properties.FieldName_Ortsbezeichnung), ""))
				If sTemp.Trim <> "" Then udtCoords.Ortsbezeichnung = sTemp.Trim
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_OrtsbezeichnungZusatz) Then
				sTemp = CStr(NZ(oRow.Item(Properties.FieldName_OrtsbezeichnungZusatz), ""))
				If sTemp.Trim <> "" Then
					If udtCoords.Ortsbezeichnung.Trim <> "" Then
						udtCoords.Ortsbezeichnung &= ", " & sTemp.Trim
					Else
						udtCoords.Ortsbezeichnung = sTemp.Trim
					End If
				End If
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Biotop) Then
				sTemp = CStr(NZ(oRow.Item(Properties.FieldName_Biotop), ""))
				If sTemp.Trim <> "" Then udtCoords.Biotop = sTemp.Trim
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Region) Then
				sTemp = CStr(NZ(oRow.Item(Properties.FieldName_Region), ""))
				If sTemp.Trim <> "" Then udtCoords.Region = sTemp.Trim
			End If

			If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_Hoehe) Then
				' Height "312.7" becomes 313 through CDbl_DE and CInt, as in the feature variant.
				sTemp = CStr(NZ(oRow.Item(Properties.FieldName_Hoehe), "")).Trim.Replace(".", ",")
				If sTemp.Trim <> "" Then
					If IsNumber(sTemp) Then
						udtCoords.Hoehe = CInt(CDbl_DE(sTemp))
					End If
				End If
			End If


			Return udtCoords
		Catch ex As Exception
			udtCoords.HasError = True

			Throw New Exception("Das Ermitteln einer Koordinate war nicht erfolgreich.", ex)
		End Try
	End Function


	Private Sub AddImportError(ByVal oRow As System.Data.DataRow, ByVal lDataRow As Integer, Optional ByVal sFieldCaption As String = "", Optional ByVal sFieldValue As String = "", Optional ByVal sErrorMsg As String = "")

		' Each error is one log item carrying the source row number, field caption, value and
		' message, so messages can be matched to the input.
		ImportErrors.Add(New Standard.Components.clsLogItem(lDataRow, sFieldCaption, sFieldValue, sErrorMsg, 0, True))
	End Sub

	''' <summary>
	''' 	Wert aus dem Dictionary ImportProperties.ValueMapping zurückgeben
	''' </summary>
	Private Function GetMappingValue(ByVal FieldName As String, ByVal SourceValue As String) As String
		' Translates a source value through Properties.ValueMapping, whose keys are FIELD|VALUE in
		' upper case after trimming: field "ID_Alter" and value " adult " look up
		' "ID_ALTER|ADULT". Empty input or a missing key gives an empty string, which callers
		' treat as no value, so a raw number is ignored unless it is mapped as well.
		If SourceValue.Trim = "" Then Return ""

		If Not Properties.ValueMapping.ContainsKey(FieldName.Trim.ToUpper & "|" & SourceValue.Trim.ToUpper) Then
			Return ""
		Else
			Return Properties.ValueMapping.Item(FieldName.Trim.ToUpper & "|" & SourceValue.Trim.ToUpper)
		End If
	End Function

	''' <summary>
	''' Lists the source columns whose mapped target key equals Key, ignoring case and surrounding
	''' spaces, in FieldMapping's enumeration order; the list is empty when nothing is mapped to
	''' Key.
	''' </summary>
	Private Function GetMappingFields(ByVal Key As String) As Generic.List(Of String)
		Dim oList As New Generic.List(Of String)
		Key = Key.Trim.ToUpper

		For Each oItem In Properties.FieldMapping
			If oItem.Value.Key.Trim.ToUpper = Key Then
				oList.Add(oItem.Key)
			End If
		Next

		Return oList
	End Function

	''' <summary>
	''' 	Wertabfrage über mehrere Felder (IN Reihenfolge), erster Eintrag wird übernommen
	''' </summary>
	Private Function GetValueFromMappingFields(ByVal oRow As System.Data.DataRow, ByVal oMappingFields As Generic.List(Of String), Optional ByVal AppendValues As Boolean = False, Optional ByVal AppendSign As String = vbNewLine) As String
		' Reads the mapped columns in order, skipping columns absent from the row's table and
		' empty cells. With A="", B="x", C="y" the result is "x" without AppendValues and "x, y"
		' with AppendValues and ", ". No mapping or no value gives an empty string, never Nothing.
		Dim sTemp As String
		Dim oSB As New Text.StringBuilder

		If oMappingFields.Count = 0 Then Return ""

		'Verwendeten Wert zurückgeben
		For Each Item As String In oMappingFields
			'Prüfen ob das Feld überhaupt importiert wird
			If Not oRow.Table.Columns.Contains(Item) Then Continue For

			sTemp = CStr(NZ(oRow.Item(Item), "")).Trim
			If sTemp <> "" Then
				If Not AppendValues Then
					Return sTemp
				Else
					If oSB.Length > 0 Then oSB.Append(AppendSign)
					oSB.Append(sTemp)
				End If
			End If
		Next

		Return oSB.ToString
	End Function

	Private Function IsDeletedBeobachtung(GUID_Daten As String) As Boolean
		' Requires the deleted-records list, which exists only with a GUID_Daten mapping; the GUID
		' is standardised first, so it matches only list entries in the FormatGUID_Std form.
		If _List_GUID_Deleted.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then
			Return True

		Else
			Return False
		End If
	End Function

	Private Function ExistsBeobachtung(ByVal GUID_Daten As String) As Boolean
		' A GUID present in either the data table or the trash table counts as existing.
		If _List_GUID_Daten.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then
			Return True

		ElseIf _List_GUID_Trash.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then
			Return True

		Else
			Return False
		End If
	End Function

#Region " Private Methods "

	''' <summary>
	''' Properties is left Nothing and must be assigned before StartImport; ShowProgress starts as
	''' True, so a progress window is shown unless the caller turns it off.
	''' </summary>
	Public Sub New(ByVal Application As BaseClasses.clsApplication)
		Me.Application = Application
		Properties = Nothing

		ImportErrors = New Generic.List(Of Standard.Components.clsLogItem)
		ImportStat = New clsImportStat
		ShowProgress = True

		WorkState = clsEnums.eImportState.NoImport
	End Sub

	''' <summary>
	''' Runs during a DoEvents call of the row loop. A Yes only sets CancelQuestioned; the loop
	''' stops before its next row, and a No leaves the import running.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If System.Windows.Forms.MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
			WorkState = clsEnums.eImportState.CancelQuestioned
		End If
	End Sub

#End Region

End Class
