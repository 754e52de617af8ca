' Translates observation attributes to and from interface values stored in tblInterfaceMapping.
' MappingTable loads each mapping type's rows once into a cache, with Key_InterfaceValue
' normalized; Reset empties that cache and runs whenever Application is reassigned. Going outward,
' Get_ID_Mapping uses GetCounter and AddToCounter to score the cached rows against an
' observation's attribute IDs, breaks ties by ID_Priority, and the public getters then read the
' chosen row from the database. Going inward, the Add_BeobachtungMappingData overloads find a
' cached row by interface ID or key and copy its positive attribute IDs onto a
' clsBeobachtungMappingData. The list and value lookups query the database directly and do not use
' the cache.
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Public Class clsMapping

	Private _App As BaseClasses.clsApplication
	''' <summary>
	''' Cache keyed by ID_MappingType. Entries are added lazily by MappingTable and disposed by
	''' Reset.
	''' </summary>
	Private _Mapping_Tables As Dictionary(Of Integer, DataTable) = New Dictionary(Of Integer, DataTable)
	Public Property Application() As BaseClasses.clsApplication
		Get
			Return _App
		End Get
		Set(ByVal value As BaseClasses.clsApplication)
			_App = value

			' Cached tables were read through the previous application's database, so they are
			' dropped and reloaded on demand from the new one.
			Reset()

		End Set
	End Property

	''' <summary>
	''' Loads the rows on first request. If GetDataset returns Nothing, nothing is cached and
	''' Nothing is returned, so the next call tries the load again.
	''' </summary>
	Private ReadOnly Property MappingTable(ByVal ID_MappingType As Integer) As DataTable
		Get
			If _Mapping_Tables.ContainsKey(ID_MappingType) = False Then
				Dim oData As DataSet = Application.Database.GetDataset("SELECT * FROM tblInterfaceMapping WHERE ID_MappingType=" & ID_MappingType)

				If oData Is Nothing Then
					Return Nothing
				End If

				' Keys are upper-cased and stripped of all spaces so that the key overload of
				' Add_BeobachtungMappingData, which normalizes its argument the same way, matches
				' with a plain equality Select. For example, " ab c " is stored as "ABC".
				For Each oRow As DataRow In oData.Tables(0).Rows
					oRow("Key_InterfaceValue") = NZ(oRow("Key_InterfaceValue"), "").ToString.ToUpper.Trim.Replace(" ", "")
				Next
				' Only the first table of the dataset is kept.
				_Mapping_Tables.Add(ID_MappingType, oData.Tables(0))
			End If
			Return _Mapping_Tables(ID_MappingType)
		End Get
	End Property

	Public Sub New(ByVal Application As BaseClasses.clsApplication)
		_App = Application
	End Sub

	''' <summary>
	''' Disposes every cached table and empties the dictionary, so the next MappingTable call
	''' reloads from the database. The loop runs backwards because it removes entries while indexing
	''' by position.
	''' </summary>
	Public Sub Reset()

		For iCounter As Integer = _Mapping_Tables.Count - 1 To 0 Step -1
			If _Mapping_Tables(_Mapping_Tables.Keys(iCounter)) IsNot Nothing Then
				_Mapping_Tables(_Mapping_Tables.Keys(iCounter))?.Dispose()
				_Mapping_Tables(_Mapping_Tables.Keys(iCounter)) = Nothing
				_Mapping_Tables.Remove(_Mapping_Tables.Keys(iCounter))
			End If
		Next

		' Also drops any entries holding Nothing, which the loop skips.
		_Mapping_Tables.Clear()

	End Sub

	''' <summary>
	''' Scores one attribute field. Every mapping row whose column equals the value within the
	''' applicable scope adds one to oCounter under its ID_Mapping. A null or zero value, or a zero
	''' ID_Art, returns True with nothing added. False means only that the table could not be
	''' loaded, and GetCounter ignores the result.
	''' </summary>
	Private Function AddToCounter(ByVal ID_FieldName As String, ByVal ID_FieldValue As Integer?, ByVal ID_Art As Integer, ByVal ID_MappingType As Integer, ByRef oCounter As Dictionary(Of Integer, Integer)) As Boolean

		Dim sb As New StringBuilder

		If ID_FieldValue Is Nothing Then
			Return True
		End If

		If ID_FieldValue.Value = 0 Then
			Return True
		End If

		If ID_Art = 0 Then
			Return True
		End If

		Dim oMappingTable As DataTable = MappingTable(ID_MappingType)

		If oMappingTable Is Nothing Then
			Return False
		End If

		' The filter has three alternatives: a row unrestricted by category and group, a row
		' restricted to the species' category with group 0, or a row restricted to the species'
		' group. For ID_Alter=3, category 5 and group 12 it reads "(ID_Alter=3 AND ID_Kategorie=0
		' AND ID_Gruppe=0) OR (ID_Alter=3 AND ID_Kategorie=5 AND ID_Gruppe=0) OR (ID_Alter=3 AND
		' ID_Gruppe=12)".
		sb.Append("(" & ID_FieldName & "=" & ID_FieldValue.Value & " AND ID_Kategorie=0 AND ID_Gruppe=0) OR ")
		sb.Append("(" & ID_FieldName & "=" & ID_FieldValue.Value & " AND ID_Kategorie=" & Application.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie & " AND ID_Gruppe=0) OR ")
		sb.Append("(" & ID_FieldName & "=" & ID_FieldValue.Value & " AND ID_Gruppe=" & Application.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe & ")")

		Dim DataRows As DataRow() = oMappingTable.Select(sb.ToString)

		Dim ID_Mapping As Integer
		For Each oRow As DataRow In DataRows
			' A row without an ID_Mapping is counted under key 0.
			ID_Mapping = NZ(oRow("ID_Mapping"), 0)
			If oCounter.ContainsKey(ID_Mapping) = True Then
				oCounter(ID_Mapping) = oCounter(ID_Mapping) + 1
			Else
				oCounter.Add(ID_Mapping, 1)
			End If
		Next

		Return True

	End Function


	''' <summary>
	''' Runs AddToCounter over the 16 attribute fields, so a mapping row's count is the number of
	''' the observation's fields it matches. The result is empty when ID_Art is Nothing or 0.
	''' </summary>
	Private Function GetCounter(ByVal ID_MappingType As Integer, ByVal oData As BaseClasses.clsBeobachtungMappingData) As Dictionary(Of Integer, Integer)

		Dim oreturn As New Dictionary(Of Integer, Integer)

		If oData.ID_Art Is Nothing Then
			Return oreturn
		End If

		If oData.ID_Art = 0 Then
			Return oreturn
		End If

		AddToCounter("ID_Alter", oData.ID_Alter, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Besatz", oData.ID_Besatz, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Einheit", oData.ID_Einheit, oData.ID_Art, ID_MappingType, oreturn)
		' These two fields are converted with CType to fit AddToCounter's Integer? parameter.
		AddToCounter("ID_GenauigkeitAnzahl", CType(oData.ID_GenauigkeitAnzahl, Integer?), oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_GenauigkeitDatum", CType(oData.ID_GenauigkeitDatum, Integer?), oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Geschlecht", oData.ID_Geschlecht, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Habitat", oData.ID_Habitat, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Material", oData.ID_Material, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Nachweissicherheit", oData.ID_Nachweissicherheit, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Nachweistyp", oData.ID_Nachweistyp, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Qualitaet", oData.ID_Qualitaet, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Quartiertyp", oData.ID_Quartiertyp, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Reproduktion", oData.ID_Reproduktion, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Revierstatus", oData.ID_Revierstatus, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Toleranz", oData.ID_Toleranz, oData.ID_Art, ID_MappingType, oreturn)
		AddToCounter("ID_Verhalten", oData.ID_Verhalten, oData.ID_Art, ID_MappingType, oreturn)

		Return oreturn

	End Function

	''' <summary>
	''' Returns 0 when no row scores. When ID_Art is Nothing, the comparison below is not True, so
	''' control reaches GetCounter, which returns an empty dictionary.
	''' </summary>
	Private Function Get_ID_Mapping(ByVal ID_MappingType As Integer, ByVal oData As BaseClasses.clsBeobachtungMappingData) As Integer

		If oData.ID_Art = 0 Then
			Return 0
		End If

		Dim oCounterResults As Dictionary(Of Integer, Integer) = GetCounter(ID_MappingType, oData)

		Dim MaxCounter As Integer = 0
		Dim CurrentPriority As Integer = 0
		Dim MaxPriority As Integer = 0

		Dim ReturnValue As Integer = 0

		Dim ID_MappingPossibleValues As New List(Of Integer)

		' With counts {7:2, 9:3, 11:3}, MaxCounter becomes 3 and rows 9 and 11 become the
		' candidates.
		For Each Key As Integer In oCounterResults.Keys
			If oCounterResults(Key) > MaxCounter Then
				MaxCounter = oCounterResults(Key)
			End If
		Next

		For Each Key As Integer In oCounterResults.Keys
			If oCounterResults(Key) = MaxCounter Then
				ID_MappingPossibleValues.Add(Key)
			End If
		Next

		' No candidates remain only when the counter is empty.
		If ID_MappingPossibleValues.Count = 0 Then
			Return 0
		ElseIf ID_MappingPossibleValues.Count = 1 Then
			Return ID_MappingPossibleValues(0)
		Else
			Dim oMapping As DataTable = MappingTable(ID_MappingType)
			If oMapping Is Nothing Then
				Return 0
			End If

			' Ties are settled by ID_Priority across the cached rows of this type. MaxPriority
			' starts at -1 so that a priority of 0 can still win. Because the comparison is
			' strict, the first row in table order wins on equal priority. With 9 at priority 2
			' and 11 at priority 5, the result is 11. If every candidate has a negative priority,
			' 0 is returned.
			Dim oRows As DataRow() = oMapping.Select("ID_MappingType=" & ID_MappingType)
			MaxPriority = -1
			For Each oRow As DataRow In oRows
				If ID_MappingPossibleValues.Contains(NZ(oRow("ID_Mapping"), 0)) = False Then
					Continue For
				End If
				CurrentPriority = NZ(oRow("ID_Priority"), 0)
				If CurrentPriority <= MaxPriority Then
					Continue For
				End If
				MaxPriority = NZ(oRow("ID_Priority"), 0)
				ReturnValue = NZ(oRow("ID_Mapping"), 0)
			Next
			Return ReturnValue
		End If

	End Function

	''' <summary>
	''' The chosen row's ID_InterfaceValue is read through DLookup from the database, not from the
	''' cache.
	''' </summary>
	Public Function Get_ID_InterfaceValue(ByVal ID_MappingType As Integer, ByVal oData As BaseClasses.clsBeobachtungMappingData) As Integer
		Dim ID_Mapping As Integer = Get_ID_Mapping(ID_MappingType, oData)
		If ID_Mapping = 0 Then
			Return 0
		End If
		Return NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_InterfaceValue", "tblInterfaceMapping", "ID_Mapping=" & ID_Mapping, 0, Application.Database.OLEDBTransaction, True), 0)
	End Function

	''' <summary>
	''' The key comes from the database as stored, not in the cache's upper-cased, space-free form.
	''' </summary>
	Public Function Get_Key_InterfaceValue(ByVal ID_MappingType As Integer, ByVal oData As BaseClasses.clsBeobachtungMappingData) As String

		Dim ID_Mapping As Integer = Get_ID_Mapping(ID_MappingType, oData)
		If ID_Mapping = 0 Then
			Return ""
		End If
		Return NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Key_InterfaceValue", "tblInterfaceMapping", "ID_Mapping=" & ID_Mapping, 0, Application.Database.OLEDBTransaction, True), "")

	End Function

	''' <summary>
	''' Matches the key case-insensitively through UPPER and doubles single quotes. The appended
	''' ORDER BY puts the highest ID_Priority rows first among several matches. A zero mapping type
	''' short-circuits before any query.
	''' </summary>
	Public Function Get_Value_From_Key_InterfaceValue(ByVal ID_MappingType As Integer, ByVal Key_InterfaceValue As String, ByVal FieldName As String) As String
		If ID_MappingType = 0 Then
			Return 0
		End If

		Return NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, FieldName, "tblInterfaceMapping", "UPPER(Key_InterfaceValue)='" & Key_InterfaceValue.ToUpper.Replace("'", "''") & "' AND ID_MappingType=" & ID_MappingType & " ORDER BY ID_Priority DESC", 0, Application.Database.OLEDBTransaction, True), "")
	End Function

	''' <summary>
	''' Looks up FieldName for a numeric interface value within the mapping type, highest
	''' ID_Priority first.
	''' </summary>
	Public Function Get_Value_From_ID_InterfaceValue(ByVal ID_MappingType As Integer, ByVal ID_InterfaceValue As Integer, ByVal FieldName As String) As String
		If ID_MappingType = 0 Then
			Return 0
		End If

		Return NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, FieldName, "tblInterfaceMapping", "ID_MappingType=" & ID_MappingType & " AND ID_InterfaceValue=" & ID_InterfaceValue & " ORDER BY ID_Priority DESC", 0, Application.Database.OLEDBTransaction, True), "")
	End Function

	''' <summary>
	''' Reads straight from the database. Zero values are skipped, and duplicates are kept in row
	''' order.
	''' </summary>
	Public Function Get_ID_InterfaceValues(ByVal ID_MappingType As Integer) As List(Of Integer)
		Dim oreturn As New List(Of Integer)

		If ID_MappingType = 0 Then
			Return oreturn
		End If

		Dim oData As DataSet

		oData = Application.Database.GetDataset("SELECT ID_InterfaceValue AS ID_InterfaceValue FROM tblInterfaceMapping WHERE ID_MappingType=" & ID_MappingType)

		If oData Is Nothing Then
			Return oreturn
		End If

		For Each oRow As DataRow In oData.Tables(0).Rows
			If NZ(oRow("ID_InterfaceValue"), 0) = 0 Then
				Continue For
			End If
			oreturn.Add(CInt(NZ(oRow("ID_InterfaceValue"), 0)))
		Next

		Return oreturn
	End Function

	''' <summary>
	''' Keys are trimmed and blanks skipped. Unlike the cache, the keys are not upper-cased or
	''' stripped of inner spaces.
	''' </summary>
	Public Function Get_Key_InterfaceValues(ByVal ID_MappingType As Integer) As List(Of String)
		Dim oreturn As New List(Of String)

		If ID_MappingType = 0 Then
			Return oreturn
		End If

		Dim oData As DataSet

		oData = Application.Database.GetDataset("SELECT Key_InterfaceValue AS Key_InterfaceValue FROM tblInterfaceMapping WHERE ID_MappingType=" & ID_MappingType)

		If oData Is Nothing Then
			Return oreturn
		End If

		For Each oRow As DataRow In oData.Tables(0).Rows
			If NZ(oRow("Key_InterfaceValue"), "").ToString.Trim = "" Then
				Continue For
			End If
			oreturn.Add(NZ(oRow("Key_InterfaceValue"), "").ToString.Trim)
		Next

		Return oreturn
	End Function

	''' <summary>
	''' Matches the InterfaceValue text column, not the key, case-insensitively.
	''' </summary>
	Public Function Get_Value_From_InterfaceValue(ByVal ID_MappingType As Integer, ByVal InterfaceValue As String, ByVal FieldName As String) As String
		If ID_MappingType = 0 Then
			Return 0
		End If

		Return NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, FieldName, "tblInterfaceMapping", "ID_MappingType=" & ID_MappingType & " AND UPPER(InterfaceValue)='" & InterfaceValue.ToUpper.Replace("'", "''") & "' ORDER BY ID_Priority DESC", 0, Application.Database.OLEDBTransaction, True), "")
	End Function

	''' <summary>
	''' Maps a numeric interface value onto oData, creating oData if the caller passed Nothing. Only
	''' the first matching row is used. Attribute IDs that are zero or missing in that row leave
	''' oData's existing values untouched. On a failed load or no match, the method returns False
	''' and records "&lt;type name&gt;: &lt;id&gt;" as a remark, unless the id is 0.
	''' </summary>
	Public Function Add_BeobachtungMappingData(ByVal ID_MappingType As Integer, ByVal ID_InterfaceValue As Integer, ByVal AddMappingBemerkungIfContains As Boolean, ByRef oData As BaseClasses.clsBeobachtungMappingData) As Boolean

		Dim Key_InterfaceValue As String = ""

		If oData Is Nothing Then
			oData = New BaseClasses.clsBeobachtungMappingData
		End If

		Dim oMapping As DataTable = MappingTable(ID_MappingType)

		If oMapping Is Nothing Then
			If ID_InterfaceValue <> 0 Then
				oData.AddMappingBemerkung(Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.MappingType, ID_MappingType, BaseClasses.clsEnums.eSprache.GIS) & ": " & ID_InterfaceValue)
			End If
			Return False
		End If

		Dim DataRows As DataRow() = oMapping.Select("ID_InterfaceValue=" & ID_InterfaceValue)

		' The mapping type's name in the GIS language serves as the remark prefix.
		Key_InterfaceValue = Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.MappingType, ID_MappingType, BaseClasses.clsEnums.eSprache.GIS)

		If DataRows.Count = 0 Then
			If ID_InterfaceValue <> 0 Then
				oData.AddMappingBemerkung(Key_InterfaceValue & ": " & ID_InterfaceValue)
			End If
			Return False

		End If

		' Here the InterfaceValue text is always recorded when present.
		If NZ(DataRows(0)("InterfaceValue"), "").ToString.Trim <> "" Then
			oData.AddMappingBemerkung(Key_InterfaceValue & ": " & NZ(DataRows(0)("InterfaceValue"), "").ToString.Trim)
		End If

		' Only positive IDs overwrite oData, so several mappings can be applied in turn and each
		' fills just its own fields.
		If NZ(DataRows(0)("ID_Alter"), 0) > 0 Then
			oData.ID_Alter = NZ(DataRows(0)("ID_Alter"), 0)
		End If

		If NZ(DataRows(0)("ID_Besatz"), 0) > 0 Then
			oData.ID_Besatz = NZ(DataRows(0)("ID_Besatz"), 0)
		End If

		If NZ(DataRows(0)("ID_Einheit"), 0) > 0 Then
			oData.ID_Einheit = NZ(DataRows(0)("ID_Einheit"), 0)
		End If

		If NZ(DataRows(0)("ID_GenauigkeitAnzahl"), 0) > 0 Then
			oData.ID_GenauigkeitAnzahl = NZ(DataRows(0)("ID_GenauigkeitAnzahl"), 0)
		End If

		If NZ(DataRows(0)("ID_GenauigkeitDatum"), 0) > 0 Then
			oData.ID_GenauigkeitDatum = NZ(DataRows(0)("ID_GenauigkeitDatum"), 0)
		End If

		If NZ(DataRows(0)("ID_Geschlecht"), 0) > 0 Then
			oData.ID_Geschlecht = NZ(DataRows(0)("ID_Geschlecht"), 0)
		End If

		If NZ(DataRows(0)("ID_Habitat"), 0) > 0 Then
			oData.ID_Habitat = NZ(DataRows(0)("ID_Habitat"), 0)
		End If

		If NZ(DataRows(0)("ID_Material"), 0) > 0 Then
			oData.ID_Material = NZ(DataRows(0)("ID_Material"), 0)
		End If

		If NZ(DataRows(0)("ID_Nachweissicherheit"), 0) > 0 Then
			oData.ID_Nachweissicherheit = NZ(DataRows(0)("ID_Nachweissicherheit"), 0)
		End If

		If NZ(DataRows(0)("ID_Nachweistyp"), 0) > 0 Then
			oData.ID_Nachweistyp = NZ(DataRows(0)("ID_Nachweistyp"), 0)
		End If

		If NZ(DataRows(0)("ID_Qualitaet"), 0) > 0 Then
			oData.ID_Qualitaet = NZ(DataRows(0)("ID_Qualitaet"), 0)
		End If

		If NZ(DataRows(0)("ID_Quartiertyp"), 0) > 0 Then
			oData.ID_Quartiertyp = NZ(DataRows(0)("ID_Quartiertyp"), 0)
		End If

		If NZ(DataRows(0)("ID_Reproduktion"), 0) > 0 Then
			oData.ID_Reproduktion = NZ(DataRows(0)("ID_Reproduktion"), 0)
		End If

		If NZ(DataRows(0)("ID_Revierstatus"), 0) > 0 Then
			oData.ID_Revierstatus = NZ(DataRows(0)("ID_Revierstatus"), 0)
		End If

		If NZ(DataRows(0)("ID_Toleranz"), 0) > 0 Then
			oData.ID_Toleranz = NZ(DataRows(0)("ID_Toleranz"), 0)
		End If

		If NZ(DataRows(0)("ID_Verhalten"), 0) > 0 Then
			oData.ID_Verhalten = NZ(DataRows(0)("ID_Verhalten"), 0)
		End If

		Return True

	End Function

	''' <summary>
	''' Key variant of the method above. MappingType overrides the remark label, and when blank it
	''' is looked up from MemoryData. InterfaceValue is ByRef and receives the matched row's trimmed
	''' InterfaceValue text.
	''' </summary>
	Public Function Add_BeobachtungMappingData(ByVal ID_MappingType As Integer, ByVal Key_InterfaceValue As String, ByVal AddMappingBemerkungIfContains As Boolean, ByRef oData As BaseClasses.clsBeobachtungMappingData, Optional ByVal MappingType As String = "", Optional ByRef InterfaceValue As String = "") As Boolean

		If oData Is Nothing Then
			oData = New BaseClasses.clsBeobachtungMappingData
		End If

		If MappingType.Trim = "" Then
			MappingType = Application.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.MappingType, ID_MappingType, BaseClasses.clsEnums.eSprache.GIS)
		End If

		Dim oMapping As DataTable = MappingTable(ID_MappingType)

		If oMapping Is Nothing Then
			If Key_InterfaceValue.Trim <> "" Then
				oData.AddMappingBemerkung(MappingType & ": " & Key_InterfaceValue)
			End If
			Return False
		End If

		' The key is normalized exactly as the cache was: trimmed, upper-cased, spaces removed,
		' then quotes doubled for the Select filter. For example, "a b" looks up "AB".
		Dim DataRows As DataRow() = oMapping.Select("Key_InterfaceValue='" & Key_InterfaceValue.Trim.ToUpper.Replace(" ", "").Replace("'", "''") & "'")

		If DataRows.Count = 0 Then
			If Key_InterfaceValue.Trim <> "" Then
				' The remark uses the key as passed, not the normalized form.
				oData.AddMappingBemerkung(MappingType & ": " & Key_InterfaceValue)
			End If
			Return False

		End If

		InterfaceValue = NZ(DataRows(0)("InterfaceValue"), "").ToString.Trim
		If InterfaceValue <> "" Then
			' Unlike the numeric overload, this one records the InterfaceValue text only when
			' AddMappingBemerkungIfContains is True.
			If AddMappingBemerkungIfContains = True Then
				oData.AddMappingBemerkung(MappingType & ": " & InterfaceValue)
			End If

		End If

		' As in the numeric overload, only positive IDs from the first matching row are copied.
		If NZ(DataRows(0)("ID_Alter"), 0) > 0 Then
			oData.ID_Alter = NZ(DataRows(0)("ID_Alter"), 0)
		End If

		If NZ(DataRows(0)("ID_Besatz"), 0) > 0 Then
			oData.ID_Besatz = NZ(DataRows(0)("ID_Besatz"), 0)
		End If

		If NZ(DataRows(0)("ID_Einheit"), 0) > 0 Then
			oData.ID_Einheit = NZ(DataRows(0)("ID_Einheit"), 0)
		End If

		If NZ(DataRows(0)("ID_GenauigkeitAnzahl"), 0) > 0 Then
			oData.ID_GenauigkeitAnzahl = NZ(DataRows(0)("ID_GenauigkeitAnzahl"), 0)
		End If

		If NZ(DataRows(0)("ID_GenauigkeitDatum"), 0) > 0 Then
			oData.ID_GenauigkeitDatum = NZ(DataRows(0)("ID_GenauigkeitDatum"), 0)
		End If

		If NZ(DataRows(0)("ID_Geschlecht"), 0) > 0 Then
			oData.ID_Geschlecht = NZ(DataRows(0)("ID_Geschlecht"), 0)
		End If

		If NZ(DataRows(0)("ID_Habitat"), 0) > 0 Then
			oData.ID_Habitat = NZ(DataRows(0)("ID_Habitat"), 0)
		End If

		If NZ(DataRows(0)("ID_Material"), 0) > 0 Then
			oData.ID_Material = NZ(DataRows(0)("ID_Material"), 0)
		End If

		If NZ(DataRows(0)("ID_Nachweissicherheit"), 0) > 0 Then
			oData.ID_Nachweissicherheit = NZ(DataRows(0)("ID_Nachweissicherheit"), 0)
		End If

		If NZ(DataRows(0)("ID_Nachweistyp"), 0) > 0 Then
			oData.ID_Nachweistyp = NZ(DataRows(0)("ID_Nachweistyp"), 0)
		End If

		If NZ(DataRows(0)("ID_Qualitaet"), 0) > 0 Then
			oData.ID_Qualitaet = NZ(DataRows(0)("ID_Qualitaet"), 0)
		End If

		If NZ(DataRows(0)("ID_Quartiertyp"), 0) > 0 Then
			oData.ID_Quartiertyp = NZ(DataRows(0)("ID_Quartiertyp"), 0)
		End If

		If NZ(DataRows(0)("ID_Reproduktion"), 0) > 0 Then
			oData.ID_Reproduktion = NZ(DataRows(0)("ID_Reproduktion"), 0)
		End If

		If NZ(DataRows(0)("ID_Revierstatus"), 0) > 0 Then
			oData.ID_Revierstatus = NZ(DataRows(0)("ID_Revierstatus"), 0)
		End If

		If NZ(DataRows(0)("ID_Toleranz"), 0) > 0 Then
			oData.ID_Toleranz = NZ(DataRows(0)("ID_Toleranz"), 0)
		End If

		If NZ(DataRows(0)("ID_Verhalten"), 0) > 0 Then
			oData.ID_Verhalten = NZ(DataRows(0)("ID_Verhalten"), 0)
		End If

		Return True

	End Function

End Class
