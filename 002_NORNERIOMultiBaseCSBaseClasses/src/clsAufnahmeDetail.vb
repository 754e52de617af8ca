' Holds one row of tblAufnahmeDetails: a value for a user-defined field (ID_Zusatzinfo) that
' belongs to a parent record identified by GUID_Aufnahme. The constructors and the GUID_Detail
' setter load the row through ReadFromDatabase, either by GUID_Detail or by looking it up from the
' parent/field pair. Property setters mark _HasChanges and check input against the field type that
' DetailField supplies. For dropdown fields, the setters keep ID_Referenz and the display text
' from tblUserRefList in step. Store validates through CanStore, finds or generates GUID_Detail,
' then inserts or updates the row, or deletes it when both value and reference are empty, and
' refreshes the parent's change date after a successful write.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Public Class clsAufnahmeDetail

#Region "---------------------------------------------- Strukturen -----------------------------------------------------------"

#End Region
#Region "---------------------------------------------- Enums -----------------------------------------------------------"

#End Region
#Region "---------------------------------------------- Member -----------------------------------------------------------"


#End Region
#Region "---------------------------------------------- Konstanten -----------------------------------------------------------"

#End Region

#Region "---------------------------------------------- Eigene Properties -----------------------------------------------------------"

#End Region

#Region "---------------------------------------------- Properties -----------------------------------------------------------"

#Region "---------------------------------------------- Felder -----------------------------------------------------------"

	''' <summary>
	''' Id of the user field this value belongs to; 0 means no field yet, which makes Store return
	''' False and makes the ID_Referenz setter do nothing.
	''' </summary>
	Private _ID_Zusatzinfo As Integer = 0

	''' <summary>
	''' Row id in tblUserRefList for dropdown values; 0 means no reference. Every accepted
	''' non-dropdown write through Wert resets it to 0.
	''' </summary>
	Private _ID_Referenz As Integer = 0

	''' <summary>
	''' Value kept as text; boolean writes assign True/False, which the language turns into their
	''' text form.
	''' </summary>
	Private _Wert As String = ""


	''' <summary>
	''' Key of the row; empty until it is loaded, or generated inside Store.
	''' </summary>
	Private _GUID_Detail As String = ""

	Private _GUID_Aufnahme As String = ""

	''' <summary>
	''' Dirty flag set by the setters and cleared by a load, ClearData or a successful Store; while
	''' it is False, Store returns True without touching the database.
	''' </summary>
	Private _HasChanges As Boolean = False

#End Region

	Public Property Application As clsApplication

	''' <summary>
	''' Cached field definition behind DetailField.
	''' </summary>
	Private _UserField As clsDetailField = Nothing
	''' <summary>
	''' Built lazily and rebuilt whenever the cached ID_UF no longer matches _ID_Zusatzinfo, so
	''' changing ID_Zusatzinfo makes the next access pick up the new field's definition and type.
	''' </summary>
	Public ReadOnly Property DetailField As clsDetailField
		Get
			If _UserField Is Nothing Then
				_UserField = New clsDetailField(Application, _ID_Zusatzinfo)
			Else
				If _UserField.ID_UF <> _ID_Zusatzinfo Then
					_UserField = New clsDetailField(Application, _ID_Zusatzinfo)
				End If
			End If
			Return _UserField
		End Get
	End Property


	Public Property GUID_Aufnahme As String
		Get
			' Returned in the standard GUID format; FormatGUID_Std is applied on both read and
			' write.
			Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme)
		End Get
		Set(value As String)
			' Compared with GUID_Equal, so a value that differs only in format does not count as a
			' change.
			If Not Standard.Components.clsGlobalFunctions.GUID_Equal(value, _GUID_Aufnahme) Then
				_HasChanges = True
				_GUID_Aufnahme = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value)
			End If
		End Set
	End Property

	Public Property ID_Zusatzinfo As Integer
		Get
			Return _ID_Zusatzinfo
		End Get
		Set(value As Integer)
			' The id is assigned even when unchanged; the dirty flag is set only on a real
			' difference.
			If value <> _ID_Zusatzinfo Then _HasChanges = True
			_ID_Zusatzinfo = value
		End Set
	End Property

	Public Property ID_Referenz As Integer
		Get
			Return _ID_Referenz
		End Get
		Set(value As Integer)
			' Ignored until a field id is set, so callers must set ID_Zusatzinfo before
			' ID_Referenz.
			If ID_Zusatzinfo = 0 Then Exit Property
			If value <> _ID_Referenz Then
				_HasChanges = True
				_ID_Referenz = value
				If DetailField IsNot Nothing Then
					' For dropdown fields the text follows the reference: e.g. ID_Referenz 7 on
					' field 3 reads ItemValue WHERE ID_URef=7 AND ID_UF=3 into _Wert.
					If DetailField.ID_DT = CInt(clsUserFieldTypes.eUserFieldType.DropDown) Then
						'Wert an _ID_Refrenz lookupen
						_Wert = CStr(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & _ID_Referenz & " AND ID_UF=" & _ID_Zusatzinfo, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction))
					End If
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Display text chosen by field type. Dates and times are shown in short format, booleans as
	''' Ja/Nein, and dropdowns are read fresh from tblUserRefList when a reference is set. All other
	''' types return _Wert unchanged.
	''' </summary>
	Public ReadOnly Property Wert_Text As String
		Get
			'Nur bei Datum und Uhrzeit wird der Text gerecht behandelt
			If DetailField Is Nothing Then Return _Wert
			Select Case DetailField.ID_DT
				Case CInt(clsUserFieldTypes.eUserFieldType.Text) : Return _Wert
				Case CInt(clsUserFieldTypes.eUserFieldType.Integer) : Return _Wert
				' CDate needs _Wert to parse as a date; the Wert setter admits only IsDate values
				' for this type.
				Case CInt(clsUserFieldTypes.eUserFieldType.Date) : Return FormatDateTime(CDate(_Wert), DateFormat.ShortDate)
				Case CInt(clsUserFieldTypes.eUserFieldType.Time) : Return FormatDateTime(CDate(_Wert), DateFormat.ShortTime)
				Case CInt(clsUserFieldTypes.eUserFieldType.boolean)
					' CBool reads the True/False text that the boolean branch of the Wert setter
					' stores.
					If CBool(_Wert) Then Return "Ja"
					Return "Nein"

				Case CInt(clsUserFieldTypes.eUserFieldType.DropDown)
					If _ID_Referenz > 0 Then
						' Looked up by ID_URef alone; NZ turns a missing row into an empty string.
						Return NZ(Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "SELECT ItemValue AS ItemValue FROM tblUserRefList WHERE ID_URef=" & _ID_Referenz, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "")
					Else
						Return _Wert
					End If

				Case CInt(clsUserFieldTypes.eUserFieldType.List) : Return _Wert
				Case CInt(clsUserFieldTypes.eUserFieldType.MultiList) : Return _Wert ' verkettete ID_Referenzen
				Case Else : Return _Wert
			End Select

		End Get
	End Property


	Public Property Wert As String
		Get
			Return _Wert
		End Get
		Set(value As String)
			' A trimmed value equal to the current one is a no-op. Per type, invalid input is
			' dropped silently: Integer needs IsNumber and Date needs IsDate. The value is always
			' stored trimmed.
			If value.Trim = _Wert Then Exit Property
			' Without a field definition, any text is accepted and the reference is cleared.
			If DetailField Is Nothing Then
				_Wert = value.Trim
				_HasChanges = True
				_ID_Referenz = 0
				Exit Property
			End If

			Select Case DetailField.ID_DT
				Case CInt(clsUserFieldTypes.eUserFieldType.Text) : _Wert = value.Trim : _HasChanges = True : _ID_Referenz = 0
				Case CInt(clsUserFieldTypes.eUserFieldType.Integer)
					'nur zulassen wenn Integer
					If IsNumber(value) Then
						_Wert = value.Trim
						_HasChanges = True
						_ID_Referenz = 0
					End If

				Case CInt(clsUserFieldTypes.eUserFieldType.Date)
					If IsDate(value) Then
						_Wert = value.Trim
						_HasChanges = True
						_ID_Referenz = 0
					End If
				Case CInt(clsUserFieldTypes.eUserFieldType.Time) : _Wert = value.Trim : _HasChanges = True : _ID_Referenz = 0
				Case CInt(clsUserFieldTypes.eUserFieldType.boolean)
					' Boolean input is trimmed, lowercased and matched against fixed tokens; e.g.
					' "Ja" becomes "ja" and sets True only if the current value is empty or false.
					' Unrecognised text leaves the value unchanged.
					Select Case value.Trim.ToLower
						Case "0", "nein", "falsch"
							' The empty check runs first, so CBool is never applied to an empty
							' string.
							If _Wert.Trim = "" OrElse CBool(_Wert) Then
								_ID_Referenz = 0
								_Wert = False
								_HasChanges = True
							End If
						Case "1", "-1", "ja", "wahr"
							If _Wert.Trim = "" OrElse Not CBool(_Wert) Then
								_ID_Referenz = 0
								_Wert = True
								_HasChanges = True
							End If
					End Select

				Case CInt(clsUserFieldTypes.eUserFieldType.DropDown)
					Dim genid As Integer
					Select Case Application.Database.DBMS
						' The text is resolved to an ID_URef with LIKE, wrapped in UPPER on Access
						' and Oracle and used as is on other systems. Single quotes are doubled
						' before being embedded; no match gives 0 through NZ.
						Case eDBMS.eAccess, eDBMS.eOracle : genid = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "UPPER(ItemValue) LIKE UPPER('" & value.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), 0))
						Case Else : genid = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ItemValue LIKE '" & value.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), 0))
					End Select
					' Only a found id that differs from the current one is taken. Text with no
					' match (genid 0) leaves both value and reference as they were.
					If genid > 0 And genid <> _ID_Referenz Then
						_ID_Referenz = genid
						_Wert = value.Trim
						_HasChanges = True
					End If
				' Writes to List and MultiList fields are ignored here; Add_Wert appends values
				' instead.
				Case CInt(clsUserFieldTypes.eUserFieldType.List) 'vorerst unbearbeitet
				Case CInt(clsUserFieldTypes.eUserFieldType.MultiList)
				'MultiList wird gar nicht beschrieben. Dafür gibt es die Add_Wert-Funktion
				Case Else : _Wert = value.Trim : _HasChanges = True
			End Select
		End Set
	End Property
	Public Property GUID_Detail As String
		Get
			Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Detail)
		End Get
		Set(value As String)
			' Setting the key reloads at once. If no row has that GUID, ReadFromDatabase clears
			' every field, including the GUID itself.
			_GUID_Detail = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
			Call ReadFromDatabase()
		End Set
	End Property
#End Region
#Region "---------------------------------------------- Member -----------------------------------------------------------"

	''' <summary>
	''' Messages from the latest CanStore evaluation; the same list instance is reused and cleared
	''' each time.
	''' </summary>
	Private _LastCanStoreErrors As New List(Of String)
	Public ReadOnly Property LastCanStoreErrors As List(Of String)
		Get
			Return _LastCanStoreErrors
		End Get
	End Property

#End Region
#Region "---------------------------------------------- Konstruktor -----------------------------------------------------------"
	''' <summary>
	''' Needs a parent GUID and a field id. When either is missing, other rows with the same parent
	''' and field id but a different GUID_Detail are counted and then deleted, so reading this
	''' property can change the database.
	''' </summary>
	Public ReadOnly Property CanStore As Boolean
		Get
			Dim canstore1 = True 'Erlaub die Validierung
			LastCanStoreErrors.Clear() 'Reset der Fehlermeldung
			If _GUID_Aufnahme.Trim = "" Then
				canstore1 = False
				LastCanStoreErrors.Add("Es wurde keine GUID_Aufnahme zugeordnet.")
			End If

			If _ID_Zusatzinfo = 0 Then
				canstore1 = False
				LastCanStoreErrors.Add("Es wurde kein Feld angegeben.")
			End If


			If Not canstore1 Then
				'Aufnahmen, die noch nicht in Storage sind, hier löschen, um doppelte zu vermeiden. 
				If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblAufnahmeDetails", "GUID_Detail NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection) & ") AND GUID_Aufnahme=" & FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection) & " AND ID_Zusatzinfo=" & _ID_Zusatzinfo, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
					Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblAufnahmeDetails WHERE GUID_Detail NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection) & ") AND GUID_Aufnahme=" & FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection) & " AND ID_Zusatzinfo=" & _ID_Zusatzinfo, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
				End If
			End If
			Return canstore1
		End Get
	End Property

	''' <summary>
	''' Leeres Objekt mit definierter GUID_Detail erstellen
	''' </summary>
	Public Sub New(Application As clsApplication)
		' Exceptions in the constructors are swallowed, so the object may come back partly
		' initialised.
		Try
			Me.Application = Application
			_GUID_Detail = ""
			' With an empty GUID and no parent or field, ReadFromDatabase returns at once, leaving
			' an empty object.
			Call ReadFromDatabase()
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Objekt initialisieren und allfällige Daten aus der Tabelle laden (wenn Daten vorhanden)
	''' </summary>
	Public Sub New(Application As clsApplication, GUID_Detail As String)
		Try
			Me.Application = Application
			_GUID_Detail = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Detail)
			Call ReadFromDatabase()
		Catch ex As Exception
		End Try
	End Sub


	''' <summary>
	''' Session initialisieren und allfällige Daten aus der Tabelle laden (wenn Daten vorhanden)
	''' ID_Zusatzinfo mit übergeben, um den entsprechenden Datensatz auszuwählen.
	''' </summary>
	Public Sub New(Application As clsApplication, GUID_Aufnahme As String, ID_Zusatzinfo As Integer)
		Try
			Me.Application = Application
			_GUID_Aufnahme = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme)
			' Looks up an existing detail for the parent/field pair; NZ turns no match into an
			' empty string.
			_GUID_Detail = NZ(Me.Application.NetObjects.Access.ExecuteScalar(Me.Application.Database.OLEDBConnection, "SELECT GUID_Detail AS GUID_Detail FROM tblAufnahmeDetails WHERE GUID_Aufnahme=" & FormatGUID(_GUID_Aufnahme, Me.Application.Database.OLEDBConnection) & " AND ID_Zusatzinfo=" & ID_Zusatzinfo, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction), "").ToString()
			' No existing row: parent and field stay in memory so a later Store can insert.
			' _HasChanges is still False, so nothing is written until a setter marks a change.
			If _GUID_Detail.Trim = "" Then
				_ID_Zusatzinfo = ID_Zusatzinfo
				_GUID_Aufnahme = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme)
				Exit Sub
			End If
			' Existing row found: load all of its columns by the GUID just read.
			Call ReadFromDatabase()
		Catch ex As Exception
		End Try
	End Sub

#End Region
#Region "---------------------------------------------- Events -----------------------------------------------------------"

#End Region
#Region "---------------------------------------------- Methoden -----------------------------------------------------------"
	''' <summary>
	''' Übergeben Feld in das Objekt übertragen
	''' </summary>
	''' <param name="oRow">zu übertragendes DataRow Objekt (Feld)</param>
	Public Sub SetDataFromDataRow(oRow As DataRow)
		'Prüfen ob Objekt existiert
		If oRow Is Nothing Then Exit Sub
		'Variablen setzen
		If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
		'alle Daten Standardisieren
		Call Me.ClearData(True)
		' Copies the row's columns, with nulls becoming "" or 0, and marks the object clean. A
		' connection is required even though nothing is queried.
		With oRow
			_GUID_Detail = Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(.Item("GUID_Detail"), "").ToString)
			_GUID_Aufnahme = Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(.Item("GUID_Aufnahme"), "").ToString)
			_ID_Zusatzinfo = CInt(NZ(.Item("ID_Zusatzinfo"), 0))
			_ID_Referenz = CInt(NZ(.Item("ID_Referenz"), 0))
			_Wert = CStr(NZ(.Item("Wert"), ""))
			_HasChanges = False
		End With
	End Sub

	''' <summary>
	''' Details in der Objektvariable anhand _GUID_Detail laden
	''' </summary>
	Private Sub ReadFromDatabase()
		'Prüfen ob schon ein Detail geladen ist
		Dim rst As New DataSet
		Dim valstr = ""
		If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
		' Loading needs either a GUID_Detail or both the parent GUID and a field id.
		If _GUID_Detail = "" And (_GUID_Aufnahme = "" Or _ID_Zusatzinfo = 0) Then Exit Sub
		'feststellen ob Datensatz existiert.
		If _GUID_Detail = "" Then
			' Resolves the key from the parent/field pair; if no row exists, the method stops with
			' an empty key.
			valstr = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Detail", "tblAufnahmeDetails", "GUID_Aufnahme=" & FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection) & " AND ID_Zusatzinfo=" & _ID_Zusatzinfo, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString
			If valstr.Trim = "" Then
				_GUID_Detail = ""
				Exit Sub
			Else
				_GUID_Detail = Standard.Components.clsGlobalFunctions.FormatGUID_Std(valstr.Trim)
			End If
		End If

		If _GUID_Detail.Trim = "" Then Exit Sub
		' Loads the full row by key; a missing dataset or an empty result clears every field, the
		' key included.
		rst = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT " & "*" & " FROM tblAufnahmeDetails WHERE GUID_Detail=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)
		'Prüfen, ob RecordSet überhaupt ein Objekt ist.
		If rst Is Nothing Then
			Call ClearData(True)
			Exit Sub
		End If
		'Prüfen, ob Objekt leer ist
		If rst.Tables(0).Rows.Count = 0 Then
			Call ClearData(True)
			Exit Sub
		End If
		'Variablen setzen
		With rst.Tables(0).Rows(0)
			_GUID_Detail = Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(.Item("GUID_Detail"), "").ToString)
			_ID_Zusatzinfo = CInt(NZ(.Item("ID_Zusatzinfo"), 0))
			_ID_Referenz = CInt(NZ(.Item("ID_Referenz"), 0))
			_Wert = CStr(NZ(.Item("Wert"), ""))
			_GUID_Aufnahme = Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(.Item("GUID_Aufnahme"), "").ToString)

			' Loaded values count as unchanged.
			_HasChanges = False
		End With
	End Sub

	''' <summary>
	''' Datensatz löschen
	''' </summary>

	Public Function Delete() As Boolean

		'SQL-Statement zusammensetzen
		Dim sqlStmt As New Text.StringBuilder

		'Prüfen ob Objekt existiert
		If Application.Database.OLEDBConnection Is Nothing Then Return False
		'SQL-Statement erstellen
		sqlStmt.Append("DELETE FROM tblAufnahmeDetails WHERE GUID_Detail=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection))
		'Statement ausführen
		If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sqlStmt.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
			'UpdateChangeDate in Parent-Table
			Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblAufnahme, _GUID_Aufnahme)
			' After a row is removed, the parent's change date is updated and all fields are
			' cleared, the key included.
			Call ClearData(True)
			_HasChanges = False 'Löschen gilt als Store.
		End If
		' Returns True whether or not a row matched; False only when there is no connection.
		Return True
	End Function

	''' <summary>
	''' Datensatz speichern / updaten
	''' </summary>
	Public Function Store() As Boolean
		Dim sqlStmt As New System.Text.StringBuilder
		Dim toDelete As Boolean = False
		'Prüfen ob Objekt existiert
		If Application.Database.OLEDBConnection Is Nothing Then
			LastCanStoreErrors.Clear()
			Return False
		End If
		'Prüfen ob überhaupt Änderungen vorliegen
		If Not _HasChanges Then Return True
		' Parent and field are checked here before CanStore runs.
		If _GUID_Aufnahme.Trim = "" Then
			Return False
		End If
		If _ID_Zusatzinfo = 0 Then Return False

		'Extremfälle bereinigen
		If Not CanStore Then Return False 'Validierung
		'Falls noch keine GUID_Detail vorhanden ist, wird diese zuerst anhand von _ID_Zusatzinfo und _GUID_Aufnahme gesucht.
		If _GUID_Detail.Trim = "" Then
			' An existing row for the same parent and field is reused; only when none exists is a
			' new GUID generated.
			_GUID_Detail = Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Detail", "tblAufnahmeDetails", "ID_Zusatzinfo=" & _ID_Zusatzinfo & " AND GUID_Aufnahme=" & FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "")))
			'Falls immer noch nicht gefunden oder die Detailaufnahme noch nicht gespeichert wurde, wird eine neue GUID_Detail generiert.
			If _GUID_Detail.Trim = "" Then _GUID_Detail = Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString) 'Formatiert die Guid auf aktuellen Standard.
		End If

		' Null guard before Trim. The delete rule follows: an empty text with no reference means
		' the row should go.
		If _Wert Is Nothing Then _Wert = ""
		'Wenn Wert nicht mehr vorhanden ist, wird der Datensatz als im Storage gelöscht-

		If _Wert.Trim = "" And _ID_Referenz = 0 Then toDelete = True

		If DetailField IsNot Nothing Then
			' Dropdown text is refreshed from the reference before writing, after the delete
			' decision has been made.
			If DetailField.ID_DT = CInt(clsUserFieldTypes.eUserFieldType.DropDown) Then
				_Wert = CStr(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & _ID_Referenz & " AND ID_UF=" & _ID_Zusatzinfo, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction))
			End If
		End If

		'Prüfen ob es diesen Datensatz bereits gibt.
		If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblAufnahmeDetails", "GUID_Detail=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) = 0 Then 'wenn der Datensatz nicht existiert
			' A row that does not exist and should be deleted leads to a False return with nothing
			' written.
			If toDelete Then
				Return False 'Datensatz ist nicht vorhanden, muss also auch nicht gelöscht werden.
			Else
				'SQL-Statement erstellen (Insert)
				sqlStmt.Append("INSERT INTO tblAufnahmeDetails (")
				sqlStmt.Append("GUID_Detail,ID_Zusatzinfo,ID_Referenz,Wert,GUID_Aufnahme")
				sqlStmt.Append(") VALUES (")
				' Text goes through FormatValue and GUIDs through FormatGUID for the connection;
				' integers are inlined.
				sqlStmt.Append(FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection) & "," & _ID_Zusatzinfo & "," & _ID_Referenz & "," & FormatValue(_Wert) & "," & FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection))
				sqlStmt.Append(")")
				' The shared Query object is only prepared here; ExecuteNonQuery below runs it for
				' both INSERT and UPDATE.
				Application.NetObjects.Query.InitQuery(sqlStmt.ToString)
			End If
		Else
			'SQL-Statement erstellen (Update)
			If toDelete Then
				' The delete path refreshes the parent's change date and returns Delete's result.
				Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblAufnahme, _GUID_Aufnahme)
				Return Delete()
			End If

			sqlStmt.Append("UPDATE tblAufnahmeDetails SET ")
			sqlStmt.Append("ID_Zusatzinfo=" & _ID_Zusatzinfo & ",ID_Referenz=" & _ID_Referenz & ",Wert=" & FormatValue(_Wert) & ",GUID_Aufnahme=" & FormatGUID(_GUID_Aufnahme, Application.Database.OLEDBConnection))
			sqlStmt.Append(" WHERE GUID_Detail=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection))
			Application.NetObjects.Query.InitQuery(sqlStmt.ToString)
		End If
		' Success requires at least one affected row; only then is the object marked clean and the
		' parent's change date updated.
		If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
			_HasChanges = False
			Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblAufnahme, _GUID_Aufnahme)
			Return True
		End If
		Return False

	End Function

	''' <summary>
	''' Alle Variablen initialisieren
	''' </summary>
	Private Sub ClearData(Optional ByVal Extended As Boolean = False)
		'Variablen setzen
		If Extended Then _GUID_Detail = ""
		' With Extended the key is cleared as well; without it, the object keeps its identity.
		_GUID_Aufnahme = ""
		_ID_Zusatzinfo = 0
		_ID_Referenz = 0
		_Wert = ""
		_HasChanges = False
	End Sub
	''' <summary>
	''' Nur für Mehrfachauswahlfelder: Wert zum Datensatz hinzufügen.
	''' </summary>
	''' <param name="Wert"></param>
	''' <returns>Boolean (false bei Fehler)</returns>
	Public Function Add_Wert(Wert As String) As Boolean
		' Accepts only fields whose type is Text. Values are joined with ", ": e.g. "A" then "B"
		' gives "A, B". _HasChanges is not set here, so a Store after only Add_Wert calls returns
		' True without writing.
		If DetailField.ID_DT <> CInt(clsUserFieldTypes.eUserFieldType.Text) Then Return False
		If _Wert = "" Then
			_Wert = Wert.Trim
		Else
			_Wert = _Wert & ", " & Wert.Trim
		End If
		Return True
	End Function
#End Region

End Class
