Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports Newtonsoft.Json

''' <summary>
''' One row of tblWorkerItems. Setters and the Add/Set/Remove/Clear methods raise the change
''' flag, and Store writes only when that flag is set. Changes made through the returned lists,
''' dictionaries and tables do not raise the flag.
''' </summary>
Public Class clsWorkerItem
	Private _App As clsApplication

#Region "Public Properties"
	''' <summary>Returns or sets the Application object.</summary>
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			_App = value
		End Set
	End Property

	''' <summary>Returns or sets the GUID_WorkerItem.</summary>
	Public Property GUID_WorkerItem As String
		Get
			Return clsGlobalFunctions.FormatGUID_Std(_GUID_WorkerItem)
		End Get
		Set(value As String)
			_GUID_WorkerItem = clsGlobalFunctions.FormatGUID_Std(value)
			' Assigning a key reloads every field from the database, so unsaved changes are
			' discarded. If no row matches, the item is left with cleared defaults.
			ReadFromDatabase()
		End Set
	End Property

	''' <summary>Returns or sets the GUID_Import.</summary>
	Public Property GUID_Import As String
		Get
			Return clsGlobalFunctions.FormatGUID_Std(_GUID_Import)
		End Get
		Set(value As String)
			' The all-zero GUID is kept as an empty string, so both forms count as "no
			' import".
			If clsGlobalFunctions.GUID_Equal(value, Guid.Empty.ToString) Then value = ""
			If clsGlobalFunctions.GUID_Equal(_GUID_Import, value) Then Exit Property
			_GUID_Import = value
			_HasChanges = True
		End Set
	End Property

	''' <summary>Returns or sets the GUID_Export.</summary>
	Public Property GUID_Export As String
		Get
			Return clsGlobalFunctions.FormatGUID_Std(_GUID_Export)
		End Get
		Set(value As String)
			If clsGlobalFunctions.GUID_Equal(value, Guid.Empty.ToString) Then value = ""
			If clsGlobalFunctions.GUID_Equal(_GUID_Export, value) Then Exit Property
			_GUID_Export = value
			_HasChanges = True
		End Set
	End Property

	''' <summary>Returns the date when the WorkerItem was inserted into the database.</summary>
	Public ReadOnly Property DateInsert As Date?
		Get
			Return _DateInsert
		End Get
	End Property

	''' <summary>Returns or sets the date when the WorkerItem was started to execute.</summary>
	Public Property DateStarted As Date?
		Get
			Return _DateStarted
		End Get
		Set(value As Date?)
			If Not value.HasValue Then
				If _DateStarted.HasValue Then
					_HasChanges = True
					_DateStarted = Nothing
				End If
			Else
				If Not _DateStarted.HasValue Then
					_HasChanges = True
					_DateStarted = value
				Else
					' Compares at whole-second resolution. For example, 10:00:00.200 and
					' 10:00:00.900 are treated as equal, so the earlier value is kept and no
					' change is flagged.
					If _DateStarted.Value.ToString("dd.MM.yyyy HH:mm:ss") <> value.Value.ToString("dd.MM.yyyy HH:mm:ss") Then
						_HasChanges = True
						_DateStarted = value
					End If
				End If
			End If
		End Set
	End Property

	''' <summary>Returns or sets the date when the WorkerItem was finished to execute.</summary>
	Public Property DateFinished As Date?
		Get
			Return _DateFinished
		End Get
		Set(value As Date?)
			If Not value.HasValue Then
				If _DateFinished.HasValue Then
					_HasChanges = True
					_DateFinished = Nothing
				End If
			Else
				If Not _DateFinished.HasValue Then
					_HasChanges = True
					_DateFinished = value
				Else
					If _DateFinished.Value.ToString("dd.MM.yyyy HH:mm:ss") <> value.Value.ToString("dd.MM.yyyy HH:mm:ss") Then
						_HasChanges = True
						_DateFinished = value
					End If
				End If
			End If
		End Set
	End Property

	''' <summary>Returns or sets the Status of the WorkerItem.</summary>
	Public Property ID_Status As clsEnums.eWorkerItemStatus
		Get
			Return _ID_Status
		End Get
		Set(value As clsEnums.eWorkerItemStatus)
			If _ID_Status = value Then Exit Property
			_HasChanges = True
			_ID_Status = value
		End Set
	End Property

	''' <summary>Returns or sets the Typ of the WorkerItem.</summary>
	Public Property ID_WorkerTyp As clsEnums.eWorkerItemType
		Get
			Return _ID_WorkerTyp
		End Get
		Set(value As clsEnums.eWorkerItemType)
			If _ID_WorkerTyp = value Then Exit Property
			_HasChanges = True
			_ID_WorkerTyp = value
		End Set
	End Property

	''' <summary>Returns or sets the ID of the cloud storage.</summary>
	Public Property ID_Storage As String
		Get
			Return _ID_Storage
		End Get
		Set(value As String)
			' The value must not be Nothing. It is cut to 10 characters before trimming, so "
			' ABCDEFGHIJ" becomes "  ABCDEFGH" and then "ABCDEFGH".
			If value.Length > 10 Then value = value.Substring(0, 10)
			If _ID_Storage <> value.Trim Then
				_ID_Storage = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property

	''' <summary>Returns or sets the password of the zip file in the cloud storage.</summary>
	Public Property StoragePassword As String
		Get
			Return _StoragePassword
		End Get
		Set(value As String)
			' The value must not be Nothing. The text is kept in plain form in memory and only
			' encrypted inside Store.
			If _StoragePassword <> value.Trim Then
				_StoragePassword = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property


	''' <summary>Returns or sets the name or identification of the Import/Export.</summary>
	Public Property FileName As String
		Get
			Return _FileName
		End Get
		Set(value As String)
			' The value must not be Nothing. It is cut to 255 characters before trimming, so
			' the stored name can end up shorter than 255.
			If value.Length > 255 Then value = value.Substring(0, 255)
			If _FileName <> value.Trim Then
				_FileName = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property

	''' <summary>Returns or sets the inserts for LogTables.</summary>
	Public Property LogInserts As DataTable = Nothing

	''' <summary>Returns or sets the update for LogTables.</summary>
	Public Property LogUpdates As DataTable = Nothing

	''' <summary>Returns or sets the log items.</summary>
	Public Property LogItems As New List(Of String)

	''' <summary>Returns or sets the log error items.</summary>
	Public Property LogErrorItems As New List(Of String)

	''' <summary>The lines of a stored log (a JSON list of strings), numbered from 1 for the report.</summary>
	Public Shared Function ProtokollZeilen(Json As String) As List(Of KeyValuePair(Of String, String))
		Dim Zeilen As New List(Of KeyValuePair(Of String, String))
		If String.IsNullOrWhiteSpace(Json) Then Return Zeilen
		Dim Eintraege = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(Json)
		If Eintraege Is Nothing Then Return Zeilen
		For i As Integer = 0 To Eintraege.Count - 1
			Zeilen.Add(New KeyValuePair(Of String, String)(CStr(i + 1), Eintraege(i)))
		Next
		Return Zeilen
	End Function

	''' <summary>Returns the list of property tags.</summary>
	Public ReadOnly Property Properties As Dictionary(Of String, String)
		Get
			' This is the live dictionary. Keys are upper-case only when added through
			' AddPropertyItem, and edits made here do not raise the change flag.
			Return _Properties
		End Get
	End Property

	''' <summary>Returns true, if values has changed but not stored.</summary>
	Public ReadOnly Property HasChanges As Boolean
		Get
			Return _HasChanges
		End Get
	End Property

#End Region

#Region "Constructor/Destructor"
	''' <summary>Initializes a new instance of the object.</summary>
	Public Sub New(Application As clsApplication)
		_App = Application
		ClearData()
	End Sub

	''' <summary>Initializes a new instance of the object.</summary>
	Public Sub New(Application As clsApplication, GUID_WorkerItem As String)
		_App = Application
		_GUID_WorkerItem = clsGlobalFunctions.FormatGUID_Std(GUID_WorkerItem)
		ReadFromDatabase()
	End Sub
#End Region

#Region "Public Methods"
	''' <summary>
	''' Add a list of GUIDs of a database table to the import.
	''' </summary>
	''' <param name="Table">The database table for whichh the GUIDs is added.</param>
	''' <param name="GUIDs">The list of GUIDs to add.</param>
	Public Sub AddGUIDs(Table As clsTables.eTables, GUIDs As List(Of String))
		' AddRange keeps duplicates. Adding {"a"} twice gives {"a","a"}.
		If _GUIDs.ContainsKey(Table) Then
			_GUIDs(Table).AddRange(GUIDs)
		Else
			' The caller's list object itself is stored. Later changes to it by the caller
			' show up in this item without raising the change flag.
			_GUIDs.Add(Table, GUIDs)
		End If

		_HasChanges = True
	End Sub

	''' <summary>
	''' Returns the list of gUIDs for the requested table.
	''' </summary>
	''' <param name="Table">The database table for wich the list is requested.</param>
	Public Function GetGUIDs(Table As clsTables.eTables) As List(Of String)
		' For a table that has no entry, a new empty list is returned but not stored. Adding
		' to that list has no effect on the item.
		If _GUIDs.ContainsKey(Table) Then Return _GUIDs(Table)
		Return New List(Of String)
	End Function

	''' <summary>
	''' Add a list of IDs of a database table to the import.
	''' </summary>
	''' <param name="Table">The database table for which the IDs is added.</param>
	''' <param name="IDs">The list of IDs to add.</param>
	Public Sub AddIDs(Table As clsTables.eTables, IDs As List(Of Integer))
		If _IDs.ContainsKey(Table) Then
			_IDs(Table).AddRange(IDs)
		Else
			_IDs.Add(Table, IDs)
		End If

		_HasChanges = True
	End Sub

	''' <summary>
	''' Returns the list of Ids for the requested table.
	''' </summary>
	''' <param name="Table">The database table for wich the list is requested.</param>
	Public Function GetIDs(Table As clsTables.eTables) As List(Of Integer)
		If _IDs.ContainsKey(Table) Then Return _IDs(Table)
		Return New List(Of Integer)
	End Function

	''' <summary>
	''' Sets the list of IDs for the requested table.
	''' </summary>
	''' <param name="Table">The database table for wich the list is requested.</param>
	Public Sub SetIDs(Table As clsTables.eTables, IDs As List(Of Integer))
		' Replaces any earlier list for the table instead of appending to it.
		If _IDs.ContainsKey(Table) Then _IDs.Remove(Table)
		_IDs.Add(Table, IDs)
		_HasChanges = True
	End Sub

	''' <summary>Add the given items to the list of properties.</summary>
	Public Sub AddPropertyItem(PropertyName As String, PropertyValue As String)
		' Keys are trimmed and upper-cased, so " fileType " and "FILETYPE" address the same
		' item. The value is stored unchanged.
		If _Properties.ContainsKey(PropertyName.Trim.ToUpper) Then
			_Properties(PropertyName.Trim.ToUpper) = PropertyValue
		Else
			_Properties.Add(PropertyName.Trim.ToUpper, PropertyValue)
		End If
		_HasChanges = True
	End Sub

	''' <summary>Returns the value of the given Property Item as Boolean.</summary>
	Public Function GetPropertyItem_Boolean(PropertyName As String) As Boolean
		If Not HasPropertyItem(PropertyName) Then Return False
		' Only these texts count as true, in any letter case. A missing item, an empty value
		' or any other text gives False.
		Select Case GetPropertyItem(PropertyName).Trim.ToLower
			Case "ja", "true", "wahr", "1", "-1" : Return True
		End Select

		Return False
	End Function

	''' <summary>Returns the value of the given Property Item as Integer.</summary>
	Public Function GetPropertyItem_Integer(PropertyName As String, Optional DefaultValue As Integer = 0) As Integer
		If Not HasPropertyItem(PropertyName) Then Return DefaultValue
		' Non-numeric text falls back to DefaultValue. A stored "abc" returns DefaultValue,
		' not 0.
		If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GetPropertyItem(PropertyName)) Then Return CInt(GetPropertyItem(PropertyName))
		Return DefaultValue
	End Function

	''' <summary>Returns the value of the given Property Item as String.</summary>
	Public Function GetPropertyItem_String(PropertyName As String, Optional DefaultValue As String = "") As String
		If Not HasPropertyItem(PropertyName) Then Return DefaultValue
		Return GetPropertyItem(PropertyName)
	End Function

	''' <summary>Returns the value of the given Property Item as List(Of Integer).</summary>
	Public Function GetPropertyItem_ListOfInteger(PropertyName As String) As List(Of Integer)
		Dim Ret As New List(Of Integer)
		Dim Value As String = ""

		If Not HasPropertyItem(PropertyName) Then Return Ret
		Value = GetPropertyItem(PropertyName)
		' The value must be a JSON array such as "[1,2,3]". Text that is not JSON makes the
		' deserializer throw, and the JSON literal null returns Nothing.
		Ret = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of Integer))(Value)

		Return Ret
	End Function


	''' <summary>Returns the value of the given Property Item as List(Of String).</summary>
	Public Function GetPropertyItem_ListOfString(PropertyName As String) As List(Of String)
		Dim Ret As New List(Of String)
		Dim Value As String = ""

		If Not HasPropertyItem(PropertyName) Then Return Ret
		Value = GetPropertyItem(PropertyName)
		' The value must be a JSON array such as "[""a"",""b""]". Text that is not JSON makes
		' the deserializer throw, and the JSON literal null returns Nothing.
		Ret = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(Value)

		Return Ret
	End Function

	''' <summary>Returns the value of the given Property Item. Empty String if item not exist.</summary>
	Public Function GetPropertyItem(PropertyName As String) As String
		If Not _Properties.ContainsKey(PropertyName.Trim.ToUpper) Then Return ""
		Return _Properties(PropertyName.Trim.ToUpper)
	End Function

	''' <summary>Returns True, if the given Property Item exists.</summary>
	Public Function HasPropertyItem(PropertyName As String) As Boolean
		If Not _Properties.ContainsKey(PropertyName.Trim.ToUpper) Then Return False
		Return True
	End Function

	''' <summary>Removes the given Property Item.</summary>
	Public Sub RemovePropertyItem(PropertyName As String)
		If _Properties.ContainsKey(PropertyName.Trim.ToUpper) Then
			_Properties.Remove(PropertyName.Trim.ToUpper)
			_HasChanges = True
		End If
	End Sub

	''' <summary>Clears all Property Items.</summary>
	Public Sub ClearPropertyItems()
		_Properties.Clear()
		_HasChanges = True
	End Sub

	''' <summary>Add the given items to the LogItems.</summary>
	Public Sub AddLogItem(LogText As String)
		_LogItems.Add(LogText)
		_HasChanges = True
	End Sub

	''' <summary>Add the given items to the LogErrorItems.</summary>
	Public Sub AddLogErrorItem(LogText As String)
		_LogErrorItems.Add(LogText)
		_HasChanges = True
	End Sub

	''' <summary>Clears all LogItems.</summary>
	Public Sub ClearLogItems(LogText As String)
		_LogItems.Clear()
		_HasChanges = True
	End Sub

	''' <summary>Clears all LogErrorItems.</summary>
	Public Sub ClearLogErrorItems(LogText As String)
		_LogErrorItems.Clear()
		_HasChanges = True
	End Sub

	''' <summary>Reads data from the database</summary>
	Private Sub ReadFromDatabase()
		Dim ds As System.Data.DataSet = Nothing
		Dim Json As String = ""

		' Clearing first means that columns which are empty in the row keep their defaults,
		' for example status Pending and an empty list.
		ClearData()

		' Without a connection, or with an empty key, the item stays cleared and nothing is
		' read.
		If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
		If clsGlobalFunctions.GUID_Empty(_GUID_WorkerItem) Then Exit Sub

		ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
											   "SELECT * FROM tblWorkerItems " &
											   "WHERE GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True),
											   _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
		If ds Is Nothing Then
			ClearData()
		Else
			If ds.Tables(0).Rows.Count = 0 Then
				ClearData()
			Else
				With ds.Tables(0).Rows(0)
					_GUID_WorkerItem = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_WorkerItem"), "").ToString)
					_GUID_User = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_User"), "").ToString)
					_GUID_Import = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Import"), "").ToString)
					_GUID_Export = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Export"), "").ToString)

					' A NULL type reads as 0, which makes CanStore False until a type is set.
					_ID_WorkerTyp = clsGlobalFunctions.NZ(.Item("ID_WorkerTyp"), 0)
					_ID_Status = clsGlobalFunctions.NZ(.Item("ID_Status"), 0)
					_FileName = clsGlobalFunctions.NZ(.Item("FileName"), "")
					_ID_Storage = clsGlobalFunctions.NZ(.Item("ID_Storage"), "")

					_DateInsert = clsGlobalFunctions.DBValueToNullableDate(.Item("DateInsert"), True)
					_DateStarted = clsGlobalFunctions.DBValueToNullableDate(.Item("DateStarted"), True)
					_DateFinished = clsGlobalFunctions.DBValueToNullableDate(.Item("DateFinished"), True)

					Json = clsGlobalFunctions.NZ(.Item("Properties"), "")
					' Keys come back exactly as they were serialized. A non-empty column that
					' is not valid JSON makes the deserializer throw.
					If Json.Trim.Length > 0 Then _Properties = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(Json)

					Json = clsGlobalFunctions.NZ(.Item("Logs"), "")
					If Json.Trim.Length > 0 Then _LogItems = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(Json)

					Json = clsGlobalFunctions.NZ(.Item("LogsErrors"), "")
					If Json.Trim.Length > 0 Then _LogErrorItems = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(Json)

					Json = clsGlobalFunctions.NZ(.Item("GUIDs"), "")
					' The dictionary keys are deserialized into clsTables.eTables, so the
					' serialized key text must map to an enum member.
					If Json.Trim.Length > 0 Then _GUIDs = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of clsTables.eTables, List(Of String)))(Json)

					Json = clsGlobalFunctions.NZ(.Item("IDs"), "")
					If Json.Trim.Length > 0 Then _IDs = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of clsTables.eTables, List(Of Integer)))(Json)

					Json = clsGlobalFunctions.NZ(.Item("LogsUpdates"), "")
					If Json.Trim.Length > 0 Then _LogUpdates = Newtonsoft.Json.JsonConvert.DeserializeObject(Of System.Data.DataTable)(Json)

					Json = clsGlobalFunctions.NZ(.Item("LogsInserts"), "")
					If Json.Trim.Length > 0 Then _LogInserts = Newtonsoft.Json.JsonConvert.DeserializeObject(Of System.Data.DataTable)(Json)

					Json = clsGlobalFunctions.NZ(.Item("StoragePassword"), "")
					' The column holds the encrypted form written by Store. An empty column
					' leaves the password empty.
					If Json.Trim.Length > 0 Then _StoragePassword = clsGlobalFunctions.Decrypt(Json)

					' The change flag is reset only when a row was found. The cleared state
					' after a missing row keeps whatever flag value it had before.
					_HasChanges = False
				End With
			End If
		End If
	End Sub

	''' <summary>Returns true, if all necessary informations are set.</summary>
	Public ReadOnly Property CanStore As Boolean
		Get
			Dim Allowed As Boolean = True

			' A worker type of 0 is the cleared default, so an item cannot be stored until its
			' type has been set.
			If _ID_WorkerTyp = 0 Then Return False

			Return Allowed
		End Get
	End Property

	''' <summary>Stores the inforamtions of the WorkerItem into the database.</summary>
	Public Function Store() As Boolean
		Dim sql As New StringBuilder
		Dim sDateInsert As String = "NULL"
		Dim sDateStarted As String = "NULL"
		Dim sDateFinished As String = "NULL"
		Dim sProperties As String = ""
		Dim sLogs As String = ""
		Dim sLogsErrors As String = ""
		Dim sLogsInserts As String = ""
		Dim sLogsUpdates As String = ""
		Dim sStoragePassword As String = ""
		Dim sGUIDs As String = ""
		Dim sIDs As String = ""

		If _App.Database.OLEDBConnection Is Nothing Then Return False
		' With no pending changes nothing is written and True is returned.
		If Not _HasChanges Then Return True
		' A new key is created before CanStore is checked. A refused item therefore still
		' keeps the generated key, and a later Store reuses it.
		If clsGlobalFunctions.GUID_Empty(_GUID_WorkerItem) Then _GUID_WorkerItem = clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
		If Not CanStore Then Return False

		' This value is written only by the INSERT. The UPDATE branch leaves DateInsert
		' unchanged in the database.
		sDateInsert = clsGlobalFunctions.FormatDate(Now(), _App.Database.OLEDBConnection, False)
		If _DateStarted.HasValue Then sDateStarted = clsGlobalFunctions.FormatDate(_DateStarted.Value, _App.Database.OLEDBConnection, False)
		If _DateFinished.HasValue Then sDateFinished = clsGlobalFunctions.FormatDate(_DateFinished.Value, _App.Database.OLEDBConnection, False)
		If _Properties.Count > 0 Then sProperties = Newtonsoft.Json.JsonConvert.SerializeObject(_Properties, Formatting.Indented)
		If _LogItems.Count > 0 Then sLogs = Newtonsoft.Json.JsonConvert.SerializeObject(_LogItems, Formatting.Indented)
		If _LogErrorItems.Count > 0 Then sLogsErrors = Newtonsoft.Json.JsonConvert.SerializeObject(_LogErrorItems, Formatting.Indented)
		If _LogInserts IsNot Nothing Then If _LogInserts.Rows.Count > 0 Then sLogsInserts = Newtonsoft.Json.JsonConvert.SerializeObject(_LogInserts, Formatting.Indented)
		If _LogUpdates IsNot Nothing Then If _LogUpdates.Rows.Count > 0 Then sLogsUpdates = Newtonsoft.Json.JsonConvert.SerializeObject(_LogUpdates, Formatting.Indented)
		' A blank password is written as an empty string, not encrypted.
		If _StoragePassword.Trim <> "" Then sStoragePassword = clsGlobalFunctions.Encrypt(_StoragePassword)
		If _GUIDs.Count > 0 Then sGUIDs = Newtonsoft.Json.JsonConvert.SerializeObject(_GUIDs, Formatting.Indented)
		If _IDs.Count > 0 Then
			sIDs = Newtonsoft.Json.JsonConvert.SerializeObject(_IDs, Formatting.Indented)
			' This strips all line breaks and spaces, for example {"5":[1,2]}. The shorter
			' text keeps more IDs below the 4000-character inline limit applied below. Nothing
			' in this structure contains spaces of its own.
			sIDs = sIDs.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "").Replace("  ", "").Replace(" ", "")
		End If

		Select Case _App.Database.DBMS
			Case eDBMS.eOracle
				' The same DoWork call runs again after a successful execute, further down.
				_App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
				' Text longer than 4000 characters is queued as a separate CLOB update keyed
				' by this item's GUID. Only the first 4000 characters go into the INSERT or
				' UPDATE statement. The queued update targets the row by GUID, so it can only
				' take effect once the statement below has written that row.
				If sProperties.Length > 4000 Then _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblWorkerItems", "Properties", sProperties, "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True)) : sProperties = sProperties.Substring(0, 4000)
				If sLogs.Length > 4000 Then _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblWorkerItems", "Logs", sLogs, "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True)) : sLogs = sLogs.Substring(0, 4000)
				If sLogsErrors.Length > 4000 Then _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblWorkerItems", "LogsErrors", sLogsErrors, "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True)) : sLogsErrors = sLogsErrors.Substring(0, 4000)
				If sLogsUpdates.Length > 4000 Then _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblWorkerItems", "LogsUpdates", sLogsUpdates, "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True)) : sLogsUpdates = sLogsUpdates.Substring(0, 4000)
				If sLogsInserts.Length > 4000 Then _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblWorkerItems", "LogsInserts", sLogsInserts, "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True)) : sLogsInserts = sLogsInserts.Substring(0, 4000)
				If sGUIDs.Length > 4000 Then _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblWorkerItems", "GUIDs", sGUIDs, "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True)) : sGUIDs = sGUIDs.Substring(0, 4000)
				If sIDs.Length > 4000 Then _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblWorkerItems", "IDs", sIDs, "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True)) : sIDs = sIDs.Substring(0, 4000)
		End Select

		' An item without an owner is assigned to the current application user when it is
		' first stored.
		If clsGlobalFunctions.GUID_Empty(_GUID_User) Then _GUID_User = Application.User.GUID_User

		' Whether a row with this key already exists decides between INSERT and UPDATE, so a
		' key set before the first Store still produces an INSERT.
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblWorkerItems", "GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True),
			 _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
			'INSERT
			sql.Append("INSERT INTO tblWorkerItems (")
			sql.Append("GUID_WorkerItem,GUID_User,GUID_Import,GUID_Export,ID_WorkerTyp,ID_Status,FileName,ID_Storage,StoragePassword,Properties,Logs,LogsErrors,DateInsert,DateStarted,DateFinished,GUIDs,IDs,LogsUpdates,LogsInserts")
			sql.Append(") VALUES (")
			sql.Append(clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_Export, _App.Database.OLEDBConnection, ",", True) & "," & _ID_WorkerTyp & "," & _ID_Status & "," & clsGlobalFunctions.FormatValue(_FileName, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(_ID_Storage, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(sStoragePassword, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(sProperties, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(sLogs, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(sLogsErrors, True, True, "", 0, False, False, False) & "," & sDateInsert & "," & sDateStarted & "," & sDateFinished & "," & clsGlobalFunctions.FormatValue(sGUIDs, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(sIDs, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(sLogsUpdates, True, True, "", 0, False, False, False) & "," & clsGlobalFunctions.FormatValue(sLogsInserts, True, True, "", 0, False, False, False))
			sql.Append(")")
			_App.NetObjects.Query.InitQuery(sql.ToString)
		Else
			'UPDATE
			sql.Append("UPDATE tblWorkerItems SET ")
			sql.Append("GUID_User=" & clsGlobalFunctions.FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & ",GUID_Import=" & clsGlobalFunctions.FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & ",GUID_Export=" & clsGlobalFunctions.FormatGUID(_GUID_Export, _App.Database.OLEDBConnection, ",", True) & ",ID_WorkerTyp=" & _ID_WorkerTyp & ",ID_Status=" & _ID_Status & ",FileName=" & clsGlobalFunctions.FormatValue(_FileName, True, True, "", 0, False, False, False) & ",ID_Storage=" & clsGlobalFunctions.FormatValue(_ID_Storage, True, True, "", 0, False, False, False) & ",StoragePassword=" & clsGlobalFunctions.FormatValue(sStoragePassword, True, True, "", 0, False, False, False) & ",")
			sql.Append("Properties=" & clsGlobalFunctions.FormatValue(sProperties, True, True, "", 0, False, False, False) & ",Logs=" & clsGlobalFunctions.FormatValue(sLogs, True, True, "", 0, False, False, False) & ",LogsErrors=" & clsGlobalFunctions.FormatValue(sLogsErrors, True, True, "", 0, False, False, False) & ",")
			sql.Append("DateStarted=" & sDateStarted & ",DateFinished=" & sDateFinished & ",GUIDs=" & clsGlobalFunctions.FormatValue(sGUIDs, True, True, "", 0, False, False, False) & ",IDs=" & clsGlobalFunctions.FormatValue(sIDs, True, True, "", 0, False, False, False) & ",LogsUpdates=" & clsGlobalFunctions.FormatValue(sLogsUpdates, True, True, "", 0, False, False, False) & ",LogsInserts=" & clsGlobalFunctions.FormatValue(sLogsInserts, True, True, "", 0, False, False, False))
			' GUID_WorkerItem is the row key and is never changed by the UPDATE.
			sql.Append(" WHERE GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(_GUID_WorkerItem, _App.Database.OLEDBConnection, ",", True))
			_App.NetObjects.Query.InitQuery(sql.ToString)
		End If

		' The change flag is cleared only when at least one row was affected. The queued CLOB
		' updates run only in that case and are discarded otherwise.
		If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
			Select Case _App.Database.DBMS
				Case eDBMS.eOracle
					_App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
			End Select

			_HasChanges = False
			Return True
		Else
			Select Case _App.Database.DBMS
				Case eDBMS.eOracle : _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
			End Select

			' On failure the change flag stays set, so a later Store tries again with the full
			' data.
			Return False
		End If
	End Function

	''' <summary>Clears the value of the data members.</summary>
	Private Sub ClearData()
		_ID_WorkerTyp = 0
		' New and unknown items start as Pending with worker type 0. The change flag is not
		' touched here.
		_ID_Status = clsEnums.eWorkerItemStatus.Pending
		_GUID_Import = ""
		_GUID_Export = ""
		_GUID_User = ""
		_FileName = ""
		_ID_Storage = ""
		_StoragePassword = ""
		_Properties.Clear()
		_LogErrorItems.Clear()
		_LogItems.Clear()
		_LogUpdates = Nothing
		_LogInserts = Nothing

		_DateStarted = Nothing
		_DateInsert = Nothing
		_DateFinished = Nothing

		_GUIDs.Clear()
		_IDs.Clear()
	End Sub
#End Region

#Region "Private Variables"
	''' <summary>GUID_WorkerItem</summary>
	Private _GUID_WorkerItem As String = ""

	''' <summary>ID of the WorkerItemTyp.</summary>
	Private _ID_WorkerTyp As clsEnums.eWorkerItemType = 0

	''' <summary>ID of the status of the WorkerItem.</summary>
	Private _ID_Status As clsEnums.eWorkerItemStatus = clsEnums.eWorkerItemStatus.Pending

	''' <summary>Name or identification of the Import/Export.</summary>
	Private _FileName As String = ""

	''' <summary>Identification of the cloud storage.</summary>
	Private _ID_Storage As String = ""

	''' <summary>Password of the zip file in the cloud storage.</summary>
	Private _StoragePassword As String = ""

	''' <summary>The properties of the WorkerItem.</summary>
	Private _Properties As New Dictionary(Of String, String)

	''' <summary>True, if values has changed but not stored.</summary>
	Private _HasChanges As Boolean

	''' <summary>List with the GUIDs.</summary>
	Private _GUIDs As New Dictionary(Of clsTables.eTables, List(Of String))

	''' <summary>List with the IDs.</summary>
	Private _IDs As New Dictionary(Of clsTables.eTables, List(Of Integer))

	''' <summary>GUID_User</summary>
	Private _GUID_User As String = ""

	''' <summary>GUID_Import</summary>
	Private _GUID_Import As String = ""

	''' <summary>GUID_Export</summary>
	Private _GUID_Export As String = ""

	''' <summary>Date the WorkerItem was inserted into tblWorkerItems.</summary>
	Private _DateInsert As Date? = Nothing

	''' <summary>Date the WorkerItem was starts to executing.</summary>
	Private _DateStarted As Date? = Nothing

	''' <summary>Date the WorkerItem finished executing.</summary>
	Private _DateFinished As Date? = Nothing
#End Region
End Class
