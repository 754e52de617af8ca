''' <summary>
''' Loads, caches and edits the count rows in tblDatenAnzahl that belong to one data record,
''' identified by a GUID. Each count carries a count type, and the reference-list value is joined
''' in. The rows are read once into a DataSet when first needed and stay there until Reset or a
''' write drops them. Item then fills one shared clsDatenAnzahl instance from the requested row.
''' SetData, SetValue, Add and Delete write to the database first and then clear that cache. SetData
''' and Delete do nothing while a lock-status row with a positive lock type exists for the record.
''' </summary>
Public Class clsDatenAnzahlen
	Private Const cRegistryName As String = "BaseClasses.clsDatenAnzahlen"
	Private _App As clsApplication
	Private _GUID_Daten As String = ""
	Private _DatasetAnzahlen As DataSet = Nothing
	Private _DatenAnzahl As clsDatenAnzahl = Nothing
	''' <summary>
	''' Prüft, ob Daten des aktuellen Datensatzes bearbeitet werden ( ID_Locktype > 0)
	''' </summary>
	Public ReadOnly Property HasLockedChilds() As Boolean
		Get
			' Only lock rows not flagged as deleted count here, and a NULL flag counts as not
			' deleted.
			If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
			Return False
		End Get
	End Property
	Public Property Application() As clsApplication
		Get
			Application = _App
		End Get
		Set
			_App = Value
			' Rows cached through the previous application's connection are dropped so the next
			' read uses the new one.
			Reset()
		End Set
	End Property
	Public Property GUID_Daten() As String
		Get
			Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
		End Get
		Set
			' If the new GUID equals the current one by GUID_Equal, the cache is kept; otherwise
			' the trimmed, normalised GUID is stored and the cached rows are dropped.
			If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Value, _GUID_Daten) = True Then Return
			_GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value.Trim)
			Reset()
		End Set
	End Property
	Public ReadOnly Property DatasetAnzahlen() As DataSet
		Get
			' FillDatasetAnzahlen leaves the field Nothing when there is no connection, so every
			' reader of this property checks for Nothing.
			If _DatasetAnzahlen Is Nothing Then
				FillDatasetAnzahlen()
			End If
			Return _DatasetAnzahlen
		End Get
	End Property
	Public ReadOnly Property Count() As Integer
		Get
			If DatasetAnzahlen Is Nothing Then
				Return 0
			Else
				Return DatasetAnzahlen.Tables(0).Rows.Count
			End If
		End Get
	End Property
	Default Public ReadOnly Property Item(ByVal Index As Integer) As clsDatenAnzahl
		Get
			' An index outside the range returns Nothing instead of throwing.
			If Index < 0 OrElse Index >= Count Then Return Nothing
			' Every call refills the same object, so an object taken earlier from Item or
			' ItemByIDAnzahl silently takes on the values of the row read last.
			If _DatenAnzahl Is Nothing Then _DatenAnzahl = New clsDatenAnzahl(_App)
			_DatenAnzahl.FromRow(DatasetAnzahlen.Tables(0).Rows(Index))
			Return _DatenAnzahl
		End Get
	End Property
	Public ReadOnly Property HasItem(ByVal ID_AnzahlTyp As Integer) As Boolean
		Get
			If DatasetAnzahlen Is Nothing Then Return False
			If DatasetAnzahlen.Tables(0).Select("ID_AnzahlTyp=" & ID_AnzahlTyp).Length = 0 Then Return False
			Return True
		End Get
	End Property
	Public Sub New(ByVal Application As clsApplication)
		_App = Application
		_GUID_Daten = ""
		Reset()
	End Sub
	Public Sub New(ByVal Application As clsApplication, ByVal GUID_Daten As String)
		_App = Application
		' Unlike the GUID_Daten setter, this constructor stores the value without trimming or
		' normalising it.
		_GUID_Daten = GUID_Daten
		Reset()
	End Sub
	''' <summary>
	''' Speichert alle angegebenen Anzahlen in der tblDatenAnzahl
	''' </summary>
	''' <param name="Anzahlen">SortedList (Key = 'ID_AnzahlTyp', Value = 'Anzahl')</param>
	''' <returns>True, wenn erfolgreich</returns>
	Public Function SetData(ByVal Anzahlen As SortedList(Of Integer, Integer)) As Boolean
		Dim aSetDataItems As New List(Of Integer)
		Dim blnFound As Boolean = False, blnReset As Boolean = False, blnOk As Boolean = True
		Dim oDatenAnzahl As clsDatenAnzahl
		If _App.Database.OLEDBConnection Is Nothing Then Return False
		If HasLockedChilds = True Then Return False
		' First pass, from the last cached row down: a count type missing from Anzahlen is deleted
		' from the database, and the cache is not reloaded during this loop. Example: cached types
		' {5, 7} and Anzahlen {5:3, 9:1} delete type 7.
		For i As Integer = Count - 1 To 0 Step -1
			blnFound = False
			For Each pair As KeyValuePair(Of Integer, Integer) In Anzahlen
				If pair.Key = Item(i).ID_AnzahlTyp Then
					blnFound = True
					Exit For
				End If
			Next
			If blnFound = False Then
				' blnReset is set only when the delete actually removed at least one row.
				If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDatenAnzahl WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " AND ID_AnzahlTyp=" & Item(i).ID_AnzahlTyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
					blnReset = True
				End If
			End If
		Next
		' Second pass: a new type is written through SetValue, and an existing type is rewritten
		' only when its count differs or is empty. A value of 0 or less makes SetValue delete the
		' row. In the example, type 5 with count 3 is skipped and type 9 is inserted.
		For Each oEntry As KeyValuePair(Of Integer, Integer) In Anzahlen
			oDatenAnzahl = ItemByIDAnzahl(oEntry.Key)
			If oDatenAnzahl Is Nothing Then
				If SetValue(oEntry.Key, oEntry.Value) = False Then blnOk = False
				blnReset = True
			Else
				If oDatenAnzahl.Anzahl.HasValue = True Then
					' Wert nur setzen, wenn Anzahl unterschiedlich
					If oDatenAnzahl.Anzahl.Value <> oEntry.Value Then
						If SetValue(oEntry.Key, oEntry.Value) = False Then blnOk = False
						blnReset = True
					End If
				Else
					' Wert einfach setzen
					If SetValue(oEntry.Key, oEntry.Value) = False Then blnOk = False
					blnReset = True
				End If
			End If
		Next
		If blnReset = True Then
			' The record's change date is updated once for the whole batch, and only when
			' something changed.
			clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
			Reset()
		End If
		' Only failures of SetValue make the result False; deletes in the first pass that remove
		' nothing leave it True.
		Return blnOk
	End Function
	Public Function Delete() As Boolean
		If _App.Database.OLEDBConnection Is Nothing Then Return False
		If HasLockedChilds = True Then Return False
		' Both branches run the same statement.
		Select Case _App.Database.DBMS
			Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
				If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDatenAnzahl WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
					clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
					Reset()
				End If
			Case Else
				If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblDatenAnzahl WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
					clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
					Reset()
				End If
		End Select
		' The result is True even when no row was deleted, provided there is a connection and no
		' lock.
		Return True
	End Function
	Public Sub Reset()
		_DatenAnzahl = Nothing
		ResetDataset()
	End Sub
	Public Sub ResetDataset()
		' The DataSet is disposed before the reference is dropped.
		If _DatasetAnzahlen Is Nothing = False Then
			_DatasetAnzahlen.Dispose()
			_DatasetAnzahlen = Nothing
		End If
	End Sub
	Private Sub FillDatasetAnzahlen()
		Dim SQL As New System.Text.StringBuilder
		If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
		ResetDataset()
		SQL.Append("SELECT GUID_Daten AS GUID_Daten, GUID_DatenAnzahl AS GUID_DatenAnzahl, ID_AnzahlTyp AS ID_AnzahlTyp, Anzahl AS Anzahl, tblUserRefList.ItemValue AS ItemValue ")
		SQL.Append("FROM tblDatenAnzahl ")
		' Because of the LEFT JOINs, a count whose type has no user field gets NULL for
		' Flag_Deleted and still passes the filter below.
		SQL.Append("LEFT OUTER JOIN tblUserRefList ON tblDatenAnzahl.ID_AnzahlTyp = tblUserRefList.ID_URef ")
		SQL.Append("LEFT OUTER JOIN tblUserFields ON tblUserRefList.ID_UF = tblUserFields.ID_UF ")
		SQL.Append("WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " ")
		SQL.Append("AND (tblUserFields.Flag_Deleted=0 OR tblUserFields.Flag_Deleted IS NULL)")
		Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
			Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
				' Only SQL Server Compact gets the shorter join keyword; other DBMS types keep
				' LEFT OUTER JOIN.
				SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
		End Select
		_DatasetAnzahlen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
	End Sub
	Public Function ItemByIDAnzahl(ByVal ID_AnzahlTyp As Integer) As clsDatenAnzahl
		' ID 0 never matches and returns Nothing at once.
		If ID_AnzahlTyp = 0 Then Return Nothing
		For i As Integer = 0 To Count - 1
			' The object returned is the shared Item instance, so a later Item call changes it.
			If Item(i).ID_AnzahlTyp = ID_AnzahlTyp Then Return Item(i)
		Next
		Return Nothing
	End Function
	Public Function SetValue(ByVal ID_AnzahlTyp As Integer, ByVal Anzahl As Integer) As Boolean
		Dim oOption As clsDatenAnzahl
		Dim blnSuccess As Boolean = True
		If ID_AnzahlTyp = 0 Then Return False
		' A positive count is inserted or updated; 0 or less deletes an existing row, and if there
		' is none the call returns True.
		If Anzahl > 0 Then
			' Anzahl speichern
			oOption = ItemByIDAnzahl(ID_AnzahlTyp)
			If oOption Is Nothing Then
				' Neu speichern
				oOption = Add(ID_AnzahlTyp, Anzahl)
				If oOption Is Nothing Then Return False
				blnSuccess = oOption.Store(True)
				If blnSuccess = True Then _DatasetAnzahlen?.Dispose() : _DatasetAnzahlen = Nothing
			Else
				' Wert setzen
				If oOption.Anzahl.HasValue Then
					If oOption.Anzahl.Value <> Anzahl Then
						oOption.Anzahl = Anzahl
						blnSuccess = oOption.Store(True)
					End If
				Else
					oOption.Anzahl = Anzahl
					blnSuccess = oOption.Store(True)
				End If
				' The cache is cleared even when the count was unchanged and nothing was stored.
				If blnSuccess = True Then _DatasetAnzahlen?.Dispose() : _DatasetAnzahlen = Nothing
			End If
		Else
			' Ggf. Anzahl löschen
			oOption = ItemByIDAnzahl(ID_AnzahlTyp)
			If oOption Is Nothing = False Then
				blnSuccess = oOption.Delete
				If blnSuccess = True Then _DatasetAnzahlen?.Dispose() : _DatasetAnzahlen = Nothing
			End If
		End If
		Return blnSuccess
	End Function
	''' <summary>
	''' Reads from the cache only and uses the first row of the type. A NULL count becomes an empty
	''' string before the numeric check, so it returns Nothing, the same as a missing row.
	''' </summary>
	Public Function GetDatasetAnzahl(ByVal ID_AnzahlTyp As Integer) As Integer?
		Dim DataRows() As DataRow
		If DatasetAnzahlen Is Nothing Then Return Nothing
		DataRows = DatasetAnzahlen.Tables(0).Select("ID_AnzahlTyp=" & ID_AnzahlTyp)
		If DataRows.Length = 0 Then
			Return Nothing
		Else
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRows(0).Item("Anzahl"), "")) Then
				Return CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRows(0).Item("Anzahl"), ""))
			Else
				Return Nothing
			End If
		End If
	End Function
	Public Function Add(ByVal ID_AnzahlTyp As Integer, ByVal Anzahl As Integer) As clsDatenAnzahl
		Dim oDatenAnzahl As New clsDatenAnzahl(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten), ID_AnzahlTyp, Anzahl)
		If oDatenAnzahl.CanStore = False Then Return Nothing
		' The new row is stored at once and the cache is dropped, so the next read reloads it from
		' the database.
		oDatenAnzahl.Store(True)
		_DatasetAnzahlen?.Dispose() : _DatasetAnzahlen = Nothing
		Return oDatenAnzahl
	End Function
	''' <summary>
	''' Adds each count type above 0 to oFields as a string, skipping types already in the list. The
	''' result is True even when there is no data.
	''' </summary>
	Public Function AddDatasetFieldsToLists(ByRef oFields As List(Of String)) As Boolean
		Dim lID_AnzahlTyp As Integer
		If DatasetAnzahlen Is Nothing Then Return True
		For Each oRow As DataRow In DatasetAnzahlen.Tables(0).Rows
			lID_AnzahlTyp = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_AnzahlTyp"), 0))
			If lID_AnzahlTyp > 0 Then
				If oFields.Contains(CStr(lID_AnzahlTyp)) = False Then oFields.Add(CStr(lID_AnzahlTyp))
			End If
		Next
		Return True
	End Function
End Class
