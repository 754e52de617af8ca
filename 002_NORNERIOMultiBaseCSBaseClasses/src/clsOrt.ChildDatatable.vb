' Prepares a location record to be saved as a new copy, builds a cached table of its child rows
' from tblGeometrie, and clears its location-type and region mappings. The child table is cached
' in _ChildData_DataTable together with the where clause and disabled flag it was loaded with. The
' mapping methods and UseItemAsCopy set the _HasChanges flags.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class clsOrt

#Region "Variablen"

#Region "ChildData Geometrie"

#End Region

#End Region

#Region "Methoden"

	Public Sub UseItemAsCopy()

		' Mappings are loaded while the record still holds its own ID and GUID, before those are
		' reset below.
		Me.FillMappingOrtstypen()
		Me.FillMappingRegionen(Nothing)

		Me._HasChangesMappingOrtsTypen = True
		Me._HasChangesGeometry = True
		Me._HasChangesMappingRegionen = True

		Me._ID_Ort = 0
		' The source GUID is kept in _GUID_Ort_Original before _GUID_Ort is blanked.
		Me._GUID_Ort_Original = Me._GUID_Ort
		Me._GUID_Ort_Copy = ""
		Me._GUID_Ort = ""

		Me._Date_Changed = Nothing
		Me._Date_Create = Nothing
		Me._Date_Insert = Nothing
		Me._Date_Service_Download = Nothing
		Me._Date_Service_Upload = Nothing

		Me._GUID_User = ""
		Me._GUID_Creator = ""

		Me._AllChildOrte = ""
		Me._ChildOrte = ""

		Me._Childs = Nothing

	End Sub

#Region "Child-Tabelle für Geometrie-Daten (GridControls, ...)"
	Public Function Child_Datatable(Optional WhereClause As String = "", Optional AddEmptyRow As Boolean = False, Optional IncludeDisabled As Boolean = False, Optional ReLoadData As Boolean = False) As DataTable

		Dim oSB As New Text.StringBuilder
		Dim oDs As DataSet
		Dim oRow As DataRow
		Dim oDV As DataView
		Dim oDT As DataTable

		Dim sGUID_Ort As String = ""

		' The cached table is discarded when the filter or the disabled flag differs from the last
		' load, or when a reload is requested.
		If Me._ChildData_WhereClause.Trim <> WhereClause Then Me._ChildData_DataTable = Nothing
		If Me._ChildData_IncludeDisabled <> IncludeDisabled Then Me._ChildData_DataTable = Nothing
		If ReLoadData Then Me._ChildData_DataTable = Nothing

		If Me._ChildData_DataTable Is Nothing Then

			oSB.Append("SELECT GUID_Ort AS GUID_Ort, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, ")
			oSB.Append("Flag_Visible AS Flag_Visible FROM tblGeometrie WHERE GUID_Parent=" & clsGlobalFunctions.FormatGUID(Me._GUID_Ort, Me._App.Database.OLEDBConnection, ",", True))

			If WhereClause.Trim <> "" Then
				oSB.Append(" AND (" & WhereClause & ")")
			End If

			If IncludeDisabled = False Then
				' Rows with ID_Verwendung of -2 or lower are left out unless disabled rows are
				' requested; NULL counts as enabled.
				oSB.Append(" AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)")
			End If

			oDs = Me._App.NetObjects.Access.GetDataSet(Me._App.Database.OLEDBConnection, oSB.ToString, Me._App.Database.CommandTimeOut, False, Me._App.Database.OLEDBTransaction, True, 0)
			Me._ChildData_DataTable = oDs.Tables(0)
			Me._ChildData_WhereClause = WhereClause
			Me._ChildData_IncludeDisabled = IncludeDisabled

		End If

		' Callers get a copy of the current rows, so the placeholder row or their own edits never
		' reach the cache.
		oDV = New DataView(Me._ChildData_DataTable, "", "", DataViewRowState.CurrentRows)
		oDT = oDV.ToTable

		If AddEmptyRow Then
			oRow = oDT.NewRow
			' The "no selection" row carries the formatted empty GUID and is inserted at index 0.
			oRow("GUID_Ort") = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
			oRow("Ortsbezeichnung") = "- keine Auswahl -"
			If oDT.Columns.Contains("Flag_Visible") Then
				oRow("Flag_Visible") = True
			End If
			oDT.Rows.InsertAt(oRow, 0)
		End If

		Child_Datatable = oDT

	End Function
#End Region

#Region "Mapping-Ortstypen"

	Public Function Mapping_Ortstypen_Clear() As Boolean

		' Returns False when the record belongs to another owner; an ID_Owner of 0 or less skips
		' this check.
		If Me.ID_Owner > 0 And Me.ID_Owner <> Me._App.UserRights.ID_Owner Then Return False

		' The list is loaded first so the stored mappings are cleared as well.
		If Me._Mapping_Ortstypen Is Nothing Then Me.FillMappingOrtstypen()
		If Me._Mapping_Ortstypen Is Nothing Then
			Return True
		Else
			Me._Mapping_Ortstypen.Clear()
			Me._HasChangesMappingOrtsTypen = True
			Return True
		End If

	End Function

#End Region

#Region "Mapping-Regionen"

	Public Function Mapping_Regionen_Clear() As Boolean

		If Me.ID_Owner > 0 And Me.ID_Owner <> Me._App.UserRights.ID_Owner Then Return False

		If Me._Mapping_Regionen Is Nothing Then Me.FillMappingRegionen(Nothing)
		Dim oItem As clsRegionMappingDaten

		' Runs backwards so RemoveAt does not shift unvisited items; with 3 items i runs 2, 1, 0.
		' Inherited entries are kept.
		For i As Integer = Me.Mapping_Regionen_Count - 1 To 0 Step -1

			oItem = Me.Mapping_Regionen_Item(i)
			If Not oItem.IsInherit Then Me._Mapping_Regionen.RemoveAt(i)

		Next

		Me._HasChangesMappingRegionen = True
		Return True

	End Function

#End Region

#End Region

End Class
