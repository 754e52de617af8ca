' Holds one row of tblGeometrieJournal in memory and keeps it in step with the database. A row is
' loaded by the first constructor or by assigning GUID_GeometrieJournal. The properties raise
' _HasChanges only when a value really differs. Store writes the row back as an INSERT or an
' UPDATE, depending on whether the key already exists, and Delete removes it. Both Store and
' Delete also mark the related record in tblGeometrie as changed. On Oracle, a Bemerkung longer
' than 4000 characters is queued as a CLOB update, which is applied only after the main statement
' succeeds.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports System.Text
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Klasse für tblGeometrieJournal
''' </summary>
Public Class clsOrtJournalData
#Region "Constants"
	''' <summary>
	''' Passed with cErrorModul to AddErrorLog, so that logged constructor errors name their source
	''' and module.
	''' </summary>
	Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.BaseClasses"
	Private Const cErrorModul As String = "clsOrtJournalData"
#End Region

#Region "Property Variables"
	Private _GUID_GeometrieJournal As String = ""
	Private _GUID_Ort As String = ""
	Private _ID_JournalTyp As eOrtJournalType = eOrtJournalType.Gefaehrung
	Private _Datum As Date? = Nothing
	Private _Datum_Ende As Date? = Nothing
	Private _Beschreibung As String = ""
	Private _Bemerkung As String = ""
	Private _ID_Status_Massnahme As Integer = 0
	Private _ID_DetailTyp As Integer = 0
	''' <summary>
	''' The initializer is overridden by Clear, which both constructors call, so every new instance
	''' starts with no cost (Nothing).
	''' </summary>
	Private _Kosten_Massnahme As Double? = 0.0
	''' <summary>
	''' Dirty flag raised by each setter on a real change and cleared by Clear, ReadFromDatabase and
	''' a successful Store; while False, Store returns True without writing anything.
	''' </summary>
	Private _HasChanges As Boolean = False
#End Region

#Region "Properties"
	''' <summary>
	''' Bezug zur Applikationsklasse
	''' </summary>
	Public Property Application As clsApplication
	Public Overloads Property GUID_GeometrieJournal As String
		Get
			Return FormatGUID_Std(_GUID_GeometrieJournal)
		End Get
		Set(value As String)
			' Assigning a key reloads the whole record without raising the flag; if the key is
			' empty or no row matches, the other fields keep their previous values.
			_GUID_GeometrieJournal = FormatGUID_Std(value.Trim)
			ReadFromDatabase()
		End Set
	End Property
	Public Overloads Property GUID_Ort As String
		Get
			Return FormatGUID_Std(_GUID_Ort)
		End Get
		Set(value As String)
			' The raw value is compared through GUID_Equal, so the flag is raised only when that
			' helper reports a difference; the stored value is normalised with FormatGUID_Std.
			If Not GUID_Equal(_GUID_Ort, value) Then
				_HasChanges = True
				_GUID_Ort = FormatGUID_Std(value.Trim)
			End If
		End Set
	End Property
	Public Property Beschreibung As String
		Get
			Return _Beschreibung
		End Get
		Set(value As String)
			' The text is cut before trimming, so a 260-character value with five leading blanks
			' ends up at 250 characters.
			If value.Length > 255 Then value = value.Substring(0, 255)
			' Comparing the trimmed text means assigning "abc " over "abc" does not count as a
			' change.
			If _Beschreibung <> value.Trim Then
				_HasChanges = True
				_Beschreibung = value.Trim
			End If
		End Set
	End Property
	Public Property Bemerkung As String
		Get
			Return _Bemerkung
		End Get
		Set(value As String)
			' No length limit here; Store deals with long text separately for Oracle.
			If _Bemerkung <> value.Trim Then
				_HasChanges = True
				_Bemerkung = value.Trim
			End If
		End Set
	End Property
	Public Property Kosten_Massnahme As Double?
		Get
			Return _Kosten_Massnahme
		End Get
		Set(value As Double?)
			' Leaves the flag untouched when Is_Equal reports that the current and new values
			' match.
			If Is_Equal(Kosten_Massnahme, value) Then Exit Property
			_HasChanges = True
			_Kosten_Massnahme = value
		End Set
	End Property
	Public Property ID_Status_Massnahme As Integer
		Get
			Return _ID_Status_Massnahme
		End Get
		Set(value As Integer)
			If _ID_Status_Massnahme <> value Then
				_HasChanges = True
				_ID_Status_Massnahme = value
			End If
		End Set
	End Property
	Public Property ID_DetailTyp As Integer
		Get
			Return _ID_DetailTyp
		End Get
		Set(value As Integer)
			If _ID_DetailTyp <> value Then
				_HasChanges = True
				_ID_DetailTyp = value
			End If
		End Set
	End Property
	Public Property ID_JournalTyp As eOrtJournalType
		Get
			Return _ID_JournalTyp
		End Get
		Set(value As eOrtJournalType)
			If _ID_JournalTyp <> value Then
				_HasChanges = True
				_ID_JournalTyp = value
			End If
		End Set
	End Property
	''' <summary>
	''' Datum des Ereignisses
	''' </summary>
	Public Property Datum As Date?
		Get
			Return _Datum
		End Get
		Set(value As Date?)
			If Not value.HasValue Then
				If _Datum.HasValue Then
					_HasChanges = True
					_Datum = Nothing
				End If
			Else
				If Not _Datum.HasValue Then
					_HasChanges = True
					_Datum = value
				Else
					' Both dates are compared as strings to the second, so 10:00:00.200 and
					' 10:00:00.700 count as equal and the new value is not taken over.
					If _Datum.Value.ToString("dd.MM.yyyy HH:mm:ss") <> CDate(value).ToString("dd.MM.yyyy HH:mm:ss") Then
						_HasChanges = True
						_Datum = value
					End If
				End If
			End If
			' A year before 1753 is discarded and the flag is raised anyway, so assigning
			' Date.MinValue over Nothing leaves Nothing but still marks the object changed.
			If _Datum.HasValue AndAlso _Datum.Value.Year < 1753 Then
				_HasChanges = True
				_Datum = Nothing
			End If
		End Set
	End Property
	''' <summary>
	''' Enddatum des Ereignisses
	''' </summary>
	Public Property Datum_Ende As Date?
		Get
			Return _Datum_Ende
		End Get
		Set(value As Date?)
			If Not value.HasValue Then
				If _Datum_Ende.HasValue Then
					_HasChanges = True
					_Datum_Ende = Nothing
				End If
			Else
				If Not _Datum_Ende.HasValue Then
					_HasChanges = True
					_Datum_Ende = value
				Else
					' Unlike Datum, this compares full Date values, so a difference of
					' milliseconds alone is a change.
					If _Datum_Ende.Value <> CDate(value) Then
						_HasChanges = True
						_Datum_Ende = value
					End If
				End If
			End If
			If _Datum_Ende.HasValue AndAlso _Datum_Ende.Value.Year < 1753 Then
				_HasChanges = True
				_Datum_Ende = Nothing
			End If
		End Set
	End Property
#End Region

#Region "New"
	''' <summary>
	''' Komplette Daten eines Objekts aus der Datenbank lesen
	''' </summary>
	''' <param name="Application">Anwendungsklasse</param>
	''' <param name="GUID_GeometrieJournal">Eindeutige ID des Journaleintrags</param>
	Public Sub New(ByVal Application As clsApplication, ByVal GUID_GeometrieJournal As String)
		' Clear runs before the read so that a missing row leaves defaults; Clear does not touch
		' the key set just before it. Errors are logged and not rethrown.
		Try
			Me.Application = Application
			_GUID_GeometrieJournal = FormatGUID_Std(GUID_GeometrieJournal)
			Clear()
			ReadFromDatabase()
		Catch ex As Exception
			Me.Application.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "New (GUID_GeometrieJournal)", 0, 0, "", False)
		End Try
	End Sub
	''' <summary>
	''' Kein Journaleintrag eines bestimmten Typs exisitiert? Dann neues Objekt erzeugen
	''' </summary>
	''' <param name="Application">Anwendungsklasse</param>
	''' <param name="GUID_Ort">ID des (Gefährungs)Ort</param>
	''' <param name="ID_JournalTyp">ID des Journaleintragstyp</param>
	Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String, ByVal ID_JournalTyp As eOrtJournalType)
		Try
			Me.Application = Application
			' An empty key makes Store generate a new GUID on the first save. The fields are set
			' after Clear so it cannot wipe them. _HasChanges stays False, so Store writes nothing
			' until some property is assigned.
			_GUID_GeometrieJournal = ""
			Clear()
			_GUID_Ort = FormatGUID_Std(GUID_Ort)
			_ID_JournalTyp = ID_JournalTyp
		Catch ex As Exception
			Me.Application.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "New (GUID_Ort, ID_JournalTyp)", 0, 0, "", False)
		End Try
	End Sub
#End Region

#Region "Read Ort From Database"
	Private Sub ReadFromDatabase()
		Dim MyDataset As New DataSet

		' Returns silently without a connection or key, leaving all fields as they are.
		If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
		If GUID_Empty(_GUID_GeometrieJournal) Then Exit Sub

		' The key is put into the SQL text through FormatGUID, and the read runs inside the
		' current transaction.
		MyDataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieJournal WHERE GUID_GeometrieJournal=" & FormatGUID(_GUID_GeometrieJournal, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, , Application.Database.OLEDBTransaction)
		If MyDataset Is Nothing Then Exit Sub
		If MyDataset.Tables(0).Rows.Count = 0 Then Exit Sub

		With MyDataset.Tables(0).Rows(0)
			_GUID_GeometrieJournal = FormatGUID_Std(NZ(.Item("GUID_GeometrieJournal"), "").ToString)
			_GUID_Ort = FormatGUID_Std(NZ(.Item("GUID_Ort"), "").ToString)
			' A NULL journal type falls back to 1.
			_ID_JournalTyp = NZ(.Item("ID_JournalTyp"), 1)
			_ID_Status_Massnahme = NZ(.Item("ID_Status_Massnahme"), 0)
			_ID_DetailTyp = NZ(.Item("ID_DetailTyp"), 0)
			_Beschreibung = NZ(.Item("Beschreibung"), "").ToString
			' Only Bemerkung passes through RemoveInvalidChars; Beschreibung is taken as read.
			_Bemerkung = RemoveInvalidChars(NZ(.Item("Bemerkung"), "").ToString)
			_Kosten_Massnahme = DBValueToNullableDouble(.Item("Kosten_Massnahme"))
			_Datum = DBValueToNullableDate(.Item("Datum"))
			_Datum_Ende = DBValueToNullableDate(.Item("Datum_Ende"))
			' The freshly loaded values become the unchanged baseline.
			_HasChanges = False
		End With
	End Sub
#End Region

#Region "Store"
	''' <summary>
	''' Komplette Daten eines Objekts in die Datenbank schreiben
	''' </summary>
	''' <returns>True, wenn erfolgreich</returns>
	Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
		Dim MyCommand As New StringBuilder
		Dim DatenClobFeld As String = ""
		Dim Datum_String As String = "NULL"
		Dim Datum_Ende_String As String = "NULL"

		' Exit Function without a Return yields the Boolean default, so a missing connection
		' reports False.
		If Application.Database.OLEDBConnection Is Nothing Then Exit Function
		' The unchanged check comes first, so an untouched object returns True even without a
		' place, while a changed object without GUID_Ort returns False.
		If Not _HasChanges Then
			Return True
		ElseIf _GUID_Ort.Trim = "" Then
			Return False
		Else
			' The key is created only here, on the first save of a new entry.
			If _GUID_GeometrieJournal = "" Then _GUID_GeometrieJournal = FormatGUID_Std(System.Guid.NewGuid.ToString)
			' The literal NULL stays in the SQL when no date is set.
			If IsDate(_Datum) Then Datum_String = FormatDate(_Datum, Application.Database.OLEDBConnection)
			If IsDate(_Datum_Ende) Then Datum_Ende_String = FormatDate(_Datum_Ende, Application.Database.OLEDBConnection)
			DatenClobFeld = _Bemerkung.Trim
			Select Case Application.Database.DBMS
				Case eDBMS.eOracle
					Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
					' A 5000-character note is queued in full as a CLOB update, while the
					' statement itself carries only the first 4000 characters.
					If DatenClobFeld.Length > 4000 Then
						Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblGeometrieJournal", "Bemerkung", DatenClobFeld, "GUID_GeometrieJournal=" & FormatGUID(_GUID_GeometrieJournal, Application.Database.OLEDBConnection))
						DatenClobFeld = DatenClobFeld.Substring(0, 4000)
					End If

			End Select

			' DCount on the key chooses between INSERT and UPDATE; a key generated just above has
			' no row yet, so it goes to INSERT.
			If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieJournal", "GUID_GeometrieJournal=" & FormatGUID(_GUID_GeometrieJournal, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) = 0 Then
				'Insert
				MyCommand.Append("INSERT INTO tblGeometrieJournal (")
				MyCommand.Append("GUID_GeometrieJournal,GUID_Ort,ID_JournalTyp,Datum,Datum_Ende,Beschreibung,Bemerkung,ID_Status_Massnahme,Kosten_Massnahme,ID_DetailTyp")
				MyCommand.Append(") VALUES (")
				MyCommand.Append(FormatGUID(_GUID_GeometrieJournal, Application.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection) & ",")
				MyCommand.Append(_ID_JournalTyp & "," & Datum_String & "," & Datum_Ende_String & ",")
				MyCommand.Append(FormatValue(_Beschreibung) & "," & FormatValue(DatenClobFeld) & ",")
				' Replacing the comma gives SQL a dot decimal under comma cultures, so 12,5
				' becomes "12.5".
				MyCommand.Append(_ID_Status_Massnahme & "," & FormatValue(_Kosten_Massnahme.ToString.Replace(",", "."), False) & "," & _ID_DetailTyp)
				MyCommand.Append(")")
				Application.NetObjects.Query.InitQuery(MyCommand.ToString)
			Else
				'Update
				MyCommand.Append("UPDATE tblGeometrieJournal SET ")
				MyCommand.Append("GUID_Ort=" & FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection) & ",ID_JournalTyp=" & _ID_JournalTyp & ",")
				MyCommand.Append("Datum=" & Datum_String & ",Datum_Ende=" & Datum_Ende_String & ",")
				MyCommand.Append("Beschreibung=" & FormatValue(_Beschreibung) & ",Bemerkung=" & FormatValue(DatenClobFeld) & ",")
				MyCommand.Append("ID_Status_Massnahme=" & _ID_Status_Massnahme & ",Kosten_Massnahme=" & FormatValue(_Kosten_Massnahme.ToString.Replace(",", "."), False) & ",ID_DetailTyp=" & _ID_DetailTyp)
				MyCommand.Append(" WHERE GUID_GeometrieJournal=" & FormatGUID(_GUID_GeometrieJournal, Application.Database.OLEDBConnection))
				Application.NetObjects.Query.InitQuery(MyCommand.ToString)
			End If

			' Success means that at least one row was affected; only then is the queued Oracle
			' CLOB update carried out.
			If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
				Select Case Application.Database.DBMS
					Case eDBMS.eOracle
						Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
				End Select
				_HasChanges = False
				' The place's change date is touched only when the caller asks for it (the
				' default).
				If UpdateChangeDate Then clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort) 'Auch der Ort muss als geändert markiert werden.
				Return True
			Else
				Select Case Application.Database.DBMS
					Case eDBMS.eOracle
						' On failure the queued CLOB update is discarded so that it cannot reach a
						' later Store.
						Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
				End Select
				Return False
			End If
		End If
	End Function
#End Region

#Region "Clear"
	''' <summary>
	''' The key is deliberately left alone; callers set or empty _GUID_GeometrieJournal themselves.
	''' </summary>
	Private Sub Clear()
		_HasChanges = False
		_GUID_Ort = ""
		_ID_JournalTyp = eOrtJournalType.Gefaehrung
		_Datum = Nothing
		_Datum_Ende = Nothing
		_Beschreibung = ""
		_Bemerkung = ""
		_ID_Status_Massnahme = 0
		_ID_DetailTyp = 0
		_Kosten_Massnahme = Nothing
	End Sub
#End Region

#Region "Delete"
	''' <summary>
	''' Löschen eines JournalEinträge aus der DB
	''' </summary>
	Public Sub Delete()
		If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
		If _GUID_GeometrieJournal.Trim = "" Then Exit Sub
		' The result of the delete is not checked; the place is marked as changed regardless.
		Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieJournal WHERE GUID_GeometrieJournal=" & FormatGUID(_GUID_GeometrieJournal, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

		'Das zugehörige Ort-Objekt als geändert weitergeben.
		clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort)

		' The place must be marked before Clear empties _GUID_Ort. Afterwards the object is blank,
		' and a later Store would insert a new row under a new key.
		_GUID_GeometrieJournal = ""
		Clear()
	End Sub
#End Region
End Class
