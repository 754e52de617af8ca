' Works out which regions apply to a place (Ort) by collecting region-mapping rows for the place
' and for its ancestors in the geometry hierarchy. Two caches are loaded from the database on
' first use: a place-to-parent map from tblGeometrie, and the mapping rows of
' tblGeometrieRegionMapping joined with region and centre data and grouped by place.
' GetParentsGUIDs walks the parent map into an ancestor chain, and GetMappingRegionen turns the
' rows for that chain into clsRegionMappingDaten objects. GetFirstRegion_Valid then picks one
' region of a given type. Reset drops both caches, so the next lookup reloads them from the
' database.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Public Class clsMappingRegionen
#Region "Fields"
	''' <summary>
	''' Keys and values are normalized with FormatGUID_Std. The field stays Nothing until the first
	''' GetParentsGUIDs call and returns to Nothing after Reset.
	''' </summary>
	Private _GUID_Ort_Parent As Dictionary(Of String, String) = Nothing
#End Region

#Region "Properties"
	''' <summary>
	''' One list per normalized GUID_Ort, holding every mapping row for that place. It stays Nothing
	''' until the first GetMappingRegionen call.
	''' </summary>
	Private _RegionMappingData As Dictionary(Of String, List(Of DataRow)) = Nothing
	Public ReadOnly Property Application As clsApplication
#End Region

#Region "Constructors"
	Public Sub New(ByVal Application As clsApplication)
		_Application = Application
	End Sub
#End Region

#Region "Methods"
	Public Sub Dispose()
		Reset()
	End Sub

	''' <summary>
	''' The caches are cleared and then set to Nothing. The Nothing value is what makes the next
	''' lookup load them again.
	''' </summary>
	Public Sub Reset()
		If _RegionMappingData IsNot Nothing Then
			_RegionMappingData.Clear()
		End If
		_RegionMappingData = Nothing
		If _GUID_Ort_Parent IsNot Nothing Then
			_GUID_Ort_Parent.Clear()
		End If
		_GUID_Ort_Parent = Nothing
	End Sub

	Private Sub InitData_Ort_Parent()
		If Application Is Nothing Then Exit Sub
		_GUID_Ort_Parent = New Dictionary(Of String, String)
		' Dictionary.Add needs each normalized GUID_Ort to appear once among non-deleted rows; a
		' repeated one raises an exception. Null GUID columns are passed to FormatGUID_Std as
		' empty strings.
		Dim ds As DataSet = Application.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, GUID_Parent AS GUID_Parent FROM tblGeometrie WHERE tblGeometrie.Flag_Deleted=0")
		For Each MyRow As DataRow In ds.Tables(0).Rows
			_GUID_Ort_Parent.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(MyRow("GUID_Ort"), "").ToString()), clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(MyRow("GUID_Parent"), "").ToString()))
		Next
	End Sub

	''' <summary>
	''' Regionsdaten für die verschiedenen Orte holen.
	''' </summary>
	Private Sub InitData_RegionMapping()
		Dim sql As New StringBuilder
		Dim ds As DataSet
		Dim strGUID As String
		Dim listOfRegions As List(Of DataRow)
		If Application Is Nothing Then Exit Sub
		_RegionMappingData = New Dictionary(Of String, List(Of DataRow))

		'+ Zentrale
		sql.Append("SELECT tblGeometrieRegionMapping.*,tblBeobachter.Beobachter,tblBeobachter.Zentrale,")
		sql.Append("tblRegionen.Region AS Region,tblRegionen.Kuerzel AS Kuerzel,tblRegionen.Flag_Valid AS Flag_Valid,tblRegionen.ID_Regiontyp AS ID_Regiontyp,tblRegionen.GUID_Zentrale AS GUID_Zentrale,")
		sql.Append("tblRegionen.Region_German AS Region_German,tblRegionen.Region_English AS Region_English,tblRegionen.Region_French AS Region_French,tblRegionen.Region_Spanish AS Region_Spanish,tblRegionen.Euring AS Euring ")
		sql.Append("FROM tblGeometrieRegionMapping ")
		sql.Append("INNER JOIN tblRegionen ON tblGeometrieRegionMapping.GUID_Region=tblRegionen.GUID_Region ")
		sql.Append("LEFT OUTER JOIN tblBeobachter ON tblRegionen.GUID_Zentrale=tblBeobachter.GUID_Beobachter ")
		' Only deleted or invisible regions are left out. Regions with Flag_Valid = 0 are still
		' loaded, and their validity is judged later.
		sql.Append("WHERE tblRegionen.Flag_Deleted=0 AND tblRegionen.Flag_Visible=1")
		ds = Application.Database.GetDataset(sql.ToString())
		For Each MyRow As DataRow In ds.Tables(0).Rows
			strGUID = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(MyRow("GUID_Ort"), "").ToString())
			' Rows are grouped by place, so a place mapped to several regions keeps all of them.
			If _RegionMappingData.ContainsKey(strGUID) Then
				_RegionMappingData(strGUID).Add(MyRow)
			Else
				listOfRegions = New List(Of DataRow)
				listOfRegions.Add(MyRow)
				_RegionMappingData.Add(strGUID, listOfRegions)
			End If
		Next
	End Sub

	''' <summary>
	''' Diese Funktion sucht unter den übergebenen Regionen die erste Region die zum Ort passt und gültig ist. 
	''' </summary>
	''' <param name="GUID_Ort"></param>
	''' <param name="ID_Regiontyp"></param>
	''' <param name="Mapping_Regionen"></param>
	''' <param name="Parents"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetFirstRegion_Valid(ByVal GUID_Ort As String, ByVal ID_Regiontyp As clsEnums.eRegionTyp, Optional ByVal Mapping_Regionen As List(Of clsRegionMappingDaten) = Nothing, Optional ByVal Parents As List(Of clsOrtsdaten) = Nothing) As clsRegionMappingDaten
		Dim tmpMapping As clsRegionMappingDaten = Nothing
		Dim tmpGUID_Ort As String
		Dim parentGUIDs As List(Of String) = Nothing

		If Mapping_Regionen Is Nothing Then
			' Without a given list, the mapping already holds the rows of the place and of all its
			' ancestors.
			Mapping_Regionen = GetMappingRegionen(GUID_Ort)
		End If
		If Mapping_Regionen.Count = 0 Then
			Return Nothing
		End If
		' Ancestors are only computed when no Parents list is given, so just one of the two parent
		' passes below ever runs.
		If Parents Is Nothing Then
			parentGUIDs = GetParentsGUIDs(GUID_Ort)
		End If
		tmpGUID_Ort = GUID_Ort
		For Each itm As clsRegionMappingDaten In Mapping_Regionen
			If itm.Region.Trim.ToLower = "Euring Regionen".ToLower Then
				Continue For
			End If
			If clsGlobalFunctions.GUID_Equal(itm.GUID_Ort, tmpGUID_Ort) And itm.ID_Regiontyp = ID_Regiontyp And itm.IsValid Then
				Return itm
			ElseIf clsGlobalFunctions.GUID_Equal(itm.GUID_Ort, tmpGUID_Ort) And itm.ID_Regiontyp = ID_Regiontyp And Not itm.IsValid And tmpMapping Is Nothing Then
				tmpMapping = itm
			End If
		Next
		If Parents IsNot Nothing Then
			For i As Integer = Parents.Count - 1 To 0 Step -1
				tmpGUID_Ort = Parents(i).GUID_Ort
				For Each itm As clsRegionMappingDaten In Mapping_Regionen
					If itm.Region.Trim.ToLower = "Euring Regionen".ToLower Then
						Continue For
					End If
					If clsGlobalFunctions.GUID_Equal(itm.GUID_Ort, tmpGUID_Ort) And itm.ID_Regiontyp = ID_Regiontyp And itm.IsValid Then
						Return itm
					ElseIf clsGlobalFunctions.GUID_Equal(itm.GUID_Ort, tmpGUID_Ort) And itm.ID_Regiontyp = ID_Regiontyp And Not itm.IsValid And tmpMapping Is Nothing Then
						tmpMapping = itm
					End If
				Next
			Next
		End If
		If parentGUIDs IsNot Nothing Then
			' GetParentsGUIDs lists the root first and the direct parent last, so walking
			' backwards checks the nearest ancestor first. For a chain A > B > place, the list is
			' [A, B] and B is tried before A.
			For i As Integer = parentGUIDs.Count - 1 To 0 Step -1
				tmpGUID_Ort = parentGUIDs(i)
				For Each itm As clsRegionMappingDaten In Mapping_Regionen
					If itm.Region.Trim.ToLower = "Euring Regionen".ToLower Then
						Continue For
					End If
					If clsGlobalFunctions.GUID_Equal(itm.GUID_Ort, tmpGUID_Ort) And itm.ID_Regiontyp = ID_Regiontyp And itm.IsValid Then
						Return itm
					ElseIf clsGlobalFunctions.GUID_Equal(itm.GUID_Ort, tmpGUID_Ort) And itm.ID_Regiontyp = ID_Regiontyp And Not itm.IsValid And tmpMapping Is Nothing Then
						tmpMapping = itm
					End If
				Next
			Next
		End If

		Return tmpMapping
	End Function

	''' <summary>
	''' Diese Funktion liefert eine Liste mit allen den Regionen für einen bestimmten Ort. Wenn für den übergebenen Ort keine Mapping-Daten verfügbar sind, wird in der Hierachie nach oben ins Mapping geschaut
	''' </summary>
	''' <param name="GUID_Ort"></param>
	''' <param name="Parents_GUIDs">GUIDs der Eltern-Orte, als Komma separierte Liste</param>
	''' <param name="OnlyForOrt"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetMappingRegionen(ByVal GUID_Ort As String, Optional ByVal Parents_GUIDs As String = "", Optional ByVal OnlyForOrt As Boolean = False) As List(Of clsRegionMappingDaten)
		Dim _listParents As New List(Of String)
		Dim regionMappingDaten As clsRegionMappingDaten
		Dim result As List(Of clsRegionMappingDaten)
		Dim parentsSplit As String()
		Dim myMappingList As List(Of DataRow)
		' Without a connection, or for an empty GUID, an empty list comes back before the cache is
		' touched.
		If Application.Database.OLEDBConnection Is Nothing Then Return New List(Of clsRegionMappingDaten)
		If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return New List(Of clsRegionMappingDaten)
		GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
		' These two fixed places never have region mappings, so they return an empty list.
		Select Case GUID_Ort
			Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
				'Amphibienkartierung
				Return New List(Of clsRegionMappingDaten)
			Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
				'BoxMap
				Return New List(Of clsRegionMappingDaten)
			Case Else
		End Select

		result = New List(Of clsRegionMappingDaten)
		' The mapping is loaded once and reused by later calls until Reset.
		If Not _RegionMappingData Is Nothing Then
		Else
			InitData_RegionMapping()
		End If
		' With no Parents_GUIDs, the ancestors are looked up unless OnlyForOrt is set, in which
		' case only the place itself is used. A given list is split on commas, blanks are skipped,
		' and entries are normalized and deduplicated. OnlyForOrt has no effect in that case.
		If Parents_GUIDs.Trim = "" Then
			If Not OnlyForOrt Then _listParents = GetParentsGUIDs(GUID_Ort)
		Else
			parentsSplit = Parents_GUIDs.Split(New Char() {","c})
			For Each s As String In parentsSplit
				If s.Trim = "" Then
					Continue For
				End If
				s = clsGlobalFunctions.FormatGUID_Std(s)

				If _listParents.Contains(s) Then Continue For
				_listParents.Add(s)
			Next
		End If
		' The place itself is added last, so its rows are handled after those of all its
		' ancestors.
		If Not _listParents.Contains(GUID_Ort) Then _listParents.Add(GUID_Ort)
		For Each tmpParentGUID As String In _listParents
			tmpParentGUID = clsGlobalFunctions.FormatGUID_Std(tmpParentGUID)
			If Not _RegionMappingData.ContainsKey(tmpParentGUID) Then Continue For
			'Alle Einträge für diesen GUID_Ort nehmen
			myMappingList = _RegionMappingData(tmpParentGUID)
			For Each MyRow As DataRow In myMappingList
				'Datenobjekt aus der Datatable erzeugen
				regionMappingDaten = New clsRegionMappingDaten(Application)
				With regionMappingDaten
					.Datum_Start = clsGlobalFunctions.DBValueToNullableDate(MyRow("Datum_Start"), False)
					.Datum_Ende = clsGlobalFunctions.DBValueToNullableDate(MyRow("Datum_Ende"), False)
					.GUID_Ort = clsGlobalFunctions.NZ(MyRow("GUID_Ort"), "").ToString()
					.GUID_Region = clsGlobalFunctions.NZ(MyRow("GUID_Region"), "").ToString()
					.GUID_Zentrale = clsGlobalFunctions.NZ(MyRow("GUID_Zentrale"), "").ToString()
					.ID_Regiontyp = CType(CInt(clsGlobalFunctions.NZ(MyRow("ID_Regiontyp"), 0)), clsEnums.eRegionTyp)
					.IsValid = CBool(clsGlobalFunctions.NZ(MyRow("Flag_Valid"), 0))
					.Region = CStr(clsGlobalFunctions.NZ(MyRow("Region"), ""))
					.Region_German = CStr(clsGlobalFunctions.NZ(MyRow("Region_German"), ""))
					.Region_English = CStr(clsGlobalFunctions.NZ(MyRow("Region_English"), ""))
					.Region_Spanish = CStr(clsGlobalFunctions.NZ(MyRow("Region_Spanish"), ""))
					.Region_French = CStr(clsGlobalFunctions.NZ(MyRow("Region_French"), ""))
					.Kuerzel = CStr(clsGlobalFunctions.NZ(MyRow("Kuerzel"), ""))
					.Euring = CStr(clsGlobalFunctions.NZ(MyRow("Euring"), ""))
					.Zentrale = clsGlobalFunctions.NZ(MyRow("Zentrale"), "").ToString()
					' IsInherit marks rows that come from an ancestor rather than from the
					' requested place.
					If clsGlobalFunctions.GUID_Equal(GUID_Ort, clsGlobalFunctions.NZ(MyRow("GUID_Ort"), "").ToString()) Then
						.IsInherit = False
					Else
						.IsInherit = True
					End If
					' An end date after 1900-01-01 and before today marks the row invalid, even
					' when Flag_Valid is 1. Dates on or before 1900-01-01 count as no end date,
					' and Datum_Start is not checked.
					If .Datum_Ende.HasValue = True Then
						If regionMappingDaten.Datum_Ende.Value > New Date(1900, 1, 1) Then
							If regionMappingDaten.Datum_Ende.Value < Now.Date Then
								.IsValid = False
							End If
						End If
					End If
				End With
				' Inserting at index 0 reverses the order. For the list [A, B, place], the result
				' holds the place's rows first, then B's, then A's. Within one place, rows come
				' out in reverse query order.
				result.Insert(0, regionMappingDaten)
			Next
		Next
		Return result
	End Function

	''' <summary>
	''' Returns a list of parent GUIDs of the Ort
	''' </summary>
	''' <param name="GUID_Ort"></param>
	''' <param name="GUID_Parent"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetParentsGUIDs(ByVal GUID_Ort As String, Optional ByVal GUID_Parent As String = "") As List(Of String)
		Dim tmpRes As List(Of String)
		' The parent cache is loaded before the fixed-GUID and connection checks, so it gets
		' filled even on calls that return early.
		If _GUID_Ort_Parent Is Nothing Then
			InitData_Ort_Parent()
		End If
		Select Case clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
			Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
				'Amphibienkartierung
				Return New List(Of String)
			Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
				'BoxMap
				Return New List(Of String)
			Case Else
		End Select
		If Application.Database.OLEDBConnection Is Nothing Then Return New List(Of String)
		If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return New List(Of String)

		' A given GUID_Parent replaces the looked-up parent of the place as the starting point.
		' The place itself is never part of the result.
		If GUID_Parent = "" Then
			If _GUID_Ort_Parent.ContainsKey(clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) Then
				GUID_Parent = _GUID_Ort_Parent(clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
			End If
		Else
			GUID_Parent = clsGlobalFunctions.FormatGUID_Std(GUID_Parent)
		End If
		tmpRes = New List(Of String)
		' Each step inserts at index 0, so the list runs from the root down to the direct
		' parent. The loop stops at an empty or unknown parent, at one of the two fixed GUIDs,
		' or at a parent already in the list, which is then treated like an empty parent.
		Do
			Select Case GUID_Parent
				' An empty parent ends the walk and puts the BoxMap GUID at the root. If P has
				' parent B, B has parent A and A has no parent, the result is [BoxMap, A, B].
				Case ""
					If Not tmpRes.Contains("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then tmpRes.Insert(0, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
					Return tmpRes
				Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
					'Amphibienkartierung
					If Not tmpRes.Contains("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") Then tmpRes.Insert(0, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}")
					Return tmpRes
				Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
					'BoxMap
					If Not tmpRes.Contains("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then tmpRes.Insert(0, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
					Return tmpRes
				Case Else
					If tmpRes.Contains(GUID_Parent) Then
						GUID_Parent = ""
						Continue Do
					End If
					tmpRes.Insert(0, GUID_Parent)
					' A parent with no entry of its own in the map leads to an empty parent next
					' time round, so such chains also end with the BoxMap GUID at the root.
					If _GUID_Ort_Parent.ContainsKey(clsGlobalFunctions.FormatGUID_Std(GUID_Parent)) Then
						GUID_Parent = _GUID_Ort_Parent(clsGlobalFunctions.FormatGUID_Std(GUID_Parent))
					Else
						GUID_Parent = ""
					End If
			End Select
		Loop
	End Function
#End Region

End Class
