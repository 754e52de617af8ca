' Holds GUID strings in FormatGUID_Std form and turns them into comma-separated chunks for query
' text. Two chunk lists are built on first read and then cached: Querys formats each GUID with
' FormatGUID for the application's OLEDB connection, and QuerysForDataTable wraps each one in a
' Convert to System.Guid. Each Add, Remove and Clear, and each setter of GUIDs, Application or
' MaxQueryLength, drops both caches. Direct edits to the list that GUIDs returns do not drop them.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.ZalveLia.Tables
Imports NORNERIO.Standard.Components

Namespace Global.NORNERIO.ZalveLia.BaseClasses
	Public Class clsGUIDCollection
#Region "Variables"
		Private _App As clsApplication = Nothing
		Private _GUIDs As New List(Of String)
		Private _Querys As List(Of String) = Nothing
		Private _QuerysForDataTable As List(Of String) = Nothing
		Private _MaxQueryLength As Integer = 0
#End Region

#Region "Properties"
		''' <summary>
		''' An explicit value above zero wins, then the database's limit when an application is set,
		''' and otherwise 10000. The limit is read only while chunks are being built.
		''' </summary>
		Public Property MaxQueryLength As Integer
			Get
				If _MaxQueryLength > 0 Then Return _MaxQueryLength
				If Not _App Is Nothing Then Return _App.Database.MaxQueryLength

				Return 10000
			End Get
			Set(value As Integer)
				_MaxQueryLength = value
				_Querys = Nothing
				_QuerysForDataTable = Nothing
			End Set
		End Property
		Public Property GUIDs As List(Of String)
			Get
				Return _GUIDs
			End Get
			Set(value As List(Of String))
				_GUIDs = value
				_Querys = Nothing
				_QuerysForDataTable = Nothing
			End Set
		End Property
		Public Property Application As clsApplication
			Get
				Return _App
			End Get
			Set(value As clsApplication)
				_App = value
				_Querys = Nothing
				_QuerysForDataTable = Nothing
			End Set
		End Property
		Public ReadOnly Property QuerysForDataTable As List(Of String)
			Get
				If _QuerysForDataTable Is Nothing Then Call CreateQuerysForDataTable()
				Return _QuerysForDataTable
			End Get
		End Property
		Public ReadOnly Property Querys As List(Of String)
			Get
				If _Querys Is Nothing Then Call CreateQuerys()
				Return _Querys
			End Get
		End Property
		''' <summary>
		''' Builds a new list with the same strings and the same application, so edits to the copy
		''' leave this list alone. The copy's caches start empty.
		''' </summary>
		Public ReadOnly Property Copy As clsGUIDCollection
			Get
				Dim lst As New List(Of String)
				lst.AddRange(_GUIDs)
				Return New clsGUIDCollection(_App, lst)
			End Get
		End Property
		Public ReadOnly Property Count As Integer
			Get
				Return _GUIDs.Count
			End Get
		End Property
		Default Public ReadOnly Property Item(Index As Integer) As String
			Get
				Return _GUIDs(Index)
			End Get
		End Property
		Public ReadOnly Property Contains(GUID As String) As Boolean
			Get
				Return _GUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID))
			End Get
		End Property
#End Region

#Region "Initialization"
		Public Sub New(Application As clsApplication)
			_App = Application
			_Querys = Nothing
			_QuerysForDataTable = Nothing
		End Sub
		''' <summary>
		''' The passed list is stored itself, not copied or normalized, so the caller's later edits
		''' show through.
		''' </summary>
		Public Sub New(Application As clsApplication, oList As List(Of String))
			_App = Application
			_GUIDs = oList
			_Querys = Nothing
			_QuerysForDataTable = Nothing
		End Sub
#End Region

#Region "Public"
		''' <summary>
		''' Skips empty GUIDs but not duplicates, so a GUID added twice appears twice in every
		''' chunk. The result is always True.
		''' </summary>
		Public Function AddWithoutCheck(GUID As String) As Boolean
			If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID) Then Return True
			GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID)

			_GUIDs.Add(GUID)
			_Querys = Nothing
			_QuerysForDataTable = Nothing

			Return True
		End Function
		''' <summary>
		''' Returns False only when the column is missing. DefaultView.ToTable(True, ...) gives the
		''' distinct values of that one column among the rows the view shows, so row(0) is that
		''' column. Empty GUIDs and GUIDs already held are skipped.
		''' </summary>
		Public Function AddDataTable(Table As DataTable, GUID_FieldName As String) As Boolean
			Dim sGUID As String

			If Not Table.Columns.Contains(GUID_FieldName) Then Return False

			Table = Table.DefaultView.ToTable(True, New String() {GUID_FieldName})

			For Each row As DataRow In Table.Rows
				sGUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(row(0), "").ToString)
				If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID) Then Continue For
				If _GUIDs.Contains(sGUID) Then Continue For

				_GUIDs.Add(sGUID)
			Next

			_Querys = Nothing
			_QuerysForDataTable = Nothing

			Return True
		End Function
		Public Sub Add(GUID As String)
			If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID) Then Exit Sub
			GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID)

			If _GUIDs.Contains(GUID) Then Exit Sub

			_GUIDs.Add(GUID)
			_Querys = Nothing
			_QuerysForDataTable = Nothing
		End Sub
		''' <summary>
		''' List.Remove drops only the first match, so a GUID added twice through AddWithoutCheck
		''' stays in the list once.
		''' </summary>
		Public Sub Remove(GUID As String)
			If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID) Then Exit Sub
			GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID)

			If Not _GUIDs.Contains(GUID) Then Exit Sub

			_GUIDs.Remove(GUID)
			_Querys = Nothing
			_QuerysForDataTable = Nothing
		End Sub
		Public Sub Clear()
			_GUIDs.Clear()
			_Querys = Nothing
			_QuerysForDataTable = Nothing
		End Sub
#End Region

#Region "Private"
		Private Sub CreateQuerysForDataTable()
			Dim sb As New Text.StringBuilder

			_QuerysForDataTable = New List(Of String)

			For i As Integer = 0 To Count - 1
				If sb.Length > 0 Then sb.Append(",")
				' Braces are stripped and the text is wrapped in Convert(...,'System.Guid'), the
				' DataTable expression form for comparing against a Guid column.
				sb.Append("Convert('" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item(i)).Replace("{", "").Replace("}", "") & "','System.Guid')")
				' A chunk closes after the entry that passes MaxQueryLength, so it can exceed the
				' limit by one entry. With 61-character entries and a limit of 100, the second
				' entry brings the text to 123 and closes a two-entry chunk. An empty list yields
				' no chunks.
				If sb.ToString.Length > MaxQueryLength Or i = Count - 1 Then
					_QuerysForDataTable.Add(sb.ToString)
					sb.Clear()
				End If

			Next
		End Sub
		Private Sub CreateQuerys()
			Dim sb As New Text.StringBuilder

			_Querys = New List(Of String)

			For i As Integer = 0 To Count - 1
				If sb.Length > 0 Then sb.Append(",")
				' _App must be set whenever the list is non-empty, because the connection is read
				' from it.
				sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Item(i), _App.Database.OLEDBConnection, ",", True))
				If sb.ToString.Length > MaxQueryLength Or i = Count - 1 Then
					_Querys.Add(sb.ToString)
					sb.Clear()
				End If

			Next
		End Sub
#End Region

	End Class
End Namespace
