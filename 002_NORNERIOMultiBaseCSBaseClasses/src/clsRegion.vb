' Loads, edits and saves one row of tblRegionen, a node in a tree of regions linked by
' GUID_Parent, using the connection, transaction and helper objects held by the clsApplication
' instance. The constructor and the ID_Region and GUID_Region setters call ReadFromDatabase, which
' resets state with ClearData and then refills the fields. Setters record edits in _HasChanges,
' and Store writes them back as an INSERT or an UPDATE. Parent and child lists, and the GUID lists
' of Orte and sub-regions, are read lazily on first access and cached until the next reload. Two
' fixed GUIDs act as synthetic roots: they get their names in code, no row is read for them, and
' Store refuses to write them.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' Klasse für Zugriffe auf die Regionenliste (räumliche Einheiten)
''' </summary>
Public Class clsRegion

#Region "Module-Variables"
	Private Const cRegistryName As String = "BaseClasses.clsRegion"
	''' <summary>
	''' _App supplies the connection, transaction, timeout, DBMS type, user rights and helper
	''' functions for the queries here. Nearly every member dereferences it, so it must be set
	''' before any other use, as the constructor does.
	''' </summary>
	Private _App As clsApplication
	''' <summary>
	''' _GUID_Region is the key for the row queries and is kept in the FormatGUID_Std form. An empty
	''' value marks a region that has not been stored yet, and Store gives such a region a fresh
	''' GUID.
	''' </summary>
	Private _GUID_Region As String = ""
	Private _GUID_Parent As String = ""
	Private _GUID_User As String = ""
	Private _GUID_Zentrale As String = ""
	Private _Flag_BatBaseRegion As Boolean = False
	Private _Flag_BirdBaseRegion As Boolean = False
	Private _ID_Region As Integer = 0
	Private _ID_Owner As Integer = 0
	Private _Region As String = ""
	Private _Kuerzel As String = ""
	Private _Flag_Valid As Boolean = True
	Private _Flag_Visible As Boolean = False
	''' <summary>
	''' Initialising with Nothing gives the enum's zero value, the same value ReadFromDatabase uses
	''' when the column is NULL.
	''' </summary>
	Private _ID_Regiontyp As clsEnums.eRegionTyp = Nothing
	Private _Region_German As String = ""
	Private _Region_English As String = ""
	Private _Region_French As String = ""
	Private _Region_Spanish As String = ""
	Private _Euring As String = ""
	Private _GUID_Replace As String = ""
	Private _Flag_Deleted As Boolean = False
	Private _Flag_Service As Boolean = False
	Private _Flag_Group As Boolean = False
	''' <summary>
	''' Each setter that alters a stored value sets this flag. ReadFromDatabase, ClearData and a
	''' successful Store clear it, and Store returns at once while it is False.
	''' </summary>
	Private _HasChanges As Boolean = False
	Private _Date_Create As Date
	Private _Date_Insert As Nullable(Of Date)
	Private _Date_Changed As Date
	Private _Date_Service_Upload As Date
	Private _Date_Service_Download As Date
	Private _Datum_Start As Nullable(Of Date) = Nothing

	''' <summary>
	''' These GUID-list caches treat "" as not yet computed. Each getter fills its field on first
	''' read, and ClearData empties them all on reload, so a lookup that really yields "" is
	''' repeated on each access.
	''' </summary>
	Private _AllChildRegionen As String = ""
	Private _ChildRegionen As String = ""
	Private _AllOrteAllChildRegionen As String = ""
	Private _AllGroupOrteAllChildRegionen As String = ""
	Private _Orte As String = ""
	Private _AllOrte As String = ""

	''' <summary>
	''' Nothing means the list has not been read yet. FillChilds and FillParents assign a new,
	''' possibly empty list before any early return, so the getters can call Count after filling.
	''' </summary>
	Private _Childs As List(Of clsRegionDaten) = Nothing
	Private _Parents As List(Of clsRegionDaten) = Nothing
#End Region

#Region "Properties"
	''' <summary>
	''' NORNERIO.BaseClasses.clsApplication private
	''' </summary>
	''' <value>As NORNERIO.MultiBaseCS.BaseClasses.clsApplication</value>
	''' <returns>returns value of private Variable _App</returns>
	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal value As clsApplication)
			_App = value
		End Set
	End Property
	''' <summary>
	''' Integer,
	''' Datenbank-Index der aktuellen Region
	''' </summary>
	''' <value>As Integer</value>
	''' <returns>returns value of private Variable _ID_Region</returns>
	Public Property ID_Region() As Integer
		Get
			Return _ID_Region
		End Get
		Set(ByVal value As Integer)
			' Clearing the GUID first makes ReadFromDatabase look the GUID up by this ID instead
			' of reloading the previous region.
			_GUID_Region = ""
			_ID_Region = value
			ReadFromDatabase()
		End Set
	End Property
	''' <summary>
	''' Integer
	''' </summary>
	''' <value>As Integer</value>
	''' <returns>returns value of private Variable _ID_Owner</returns>
	Public Property ID_Owner() As Integer
		Get
			Return _ID_Owner
		End Get
		Set(ByVal value As Integer)


			If _ID_Owner = value Then Return

			' A region may only take an owner of 0 or the current user's own owner ID, and any
			' other positive value is ignored without error. For example, with UserRights.ID_Owner
			' = 5, setting 7 leaves the value unchanged, while setting 0 or 5 is accepted and
			' marks a change.
			If value > 0 And value <> _App.UserRights.ID_Owner Then Return

			_HasChanges = True
			_ID_Owner = value
		End Set
	End Property
	''' <summary>
	''' Boolean,
	''' </summary>
	''' <returns>Boolean</returns>
	Public ReadOnly Property HasChilds() As Boolean
		Get

			' Counts non-deleted rows that point to this region as their parent, visible or not.
			' It can therefore be True while Childs, which counts only visible children of an
			' ordinary region, returns 0.
			If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", _
			   "tblRegionen", "Flag_Deleted=0 AND GUID_Parent=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True) > 0 Then Return True

			Return False

		End Get
	End Property
	''' <summary>
	''' String
	''' </summary>
	''' <value>As String</value>
	''' <returns>returns value of private Variable _GUID_Region</returns>
	Public Property GUID_Region() As String
		Get
			Return FormatGUID_Std(_GUID_Region)
		End Get
		Set(ByVal value As String)

			' Unlike the ID_Region setter, this keeps the current _ID_Region. ReadFromDatabase
			' selects the row by GUID and overwrites the ID from that row when it exists.
			_GUID_Region = FormatGUID_Std(value.Trim)
			ReadFromDatabase()

		End Set
	End Property
	''' <summary>
	''' String
	''' </summary>
	''' <value>As String - mostly vacant</value>
	''' <returns>returns value of private Variable _GUID_Replace</returns>
	Public ReadOnly Property GUID_Replace() As String
		Get
			Return FormatGUID_Std(_GUID_Replace)
		End Get
	End Property
	Public Property Flag_Deleted() As Boolean
		Get
			Return _Flag_Deleted
		End Get
		Set(ByVal value As Boolean)
			If _Flag_Deleted <> value Then
				_Flag_Deleted = value
				_HasChanges = True
			End If
		End Set
	End Property
	Public ReadOnly Property Orte() As String
		Get
			' Caches the Ort GUIDs mapped directly to this region, returned as one string by the
			' shared Functions helper.
			If _Orte = "" Then _Orte = _App.NetObjects.Functions.GetGUIDs_OrtFromGUID_Region(FormatGUID_Std(_GUID_Region), _App)

			Return _Orte

		End Get
	End Property
	Public ReadOnly Property AllOrte() As String
		Get
			' Expands the cached Orte list through GetAllChildOrte, so reading AllOrte also fills
			' the Orte cache.
			If _AllOrte = "" Then _AllOrte = _App.NetObjects.Functions.GetAllChildOrte(Me.Orte, _App, False, False)

			Return _AllOrte
		End Get
	End Property
	Public ReadOnly Property AllOrteAllChildRegionen() As String
		Get

			If _AllOrteAllChildRegionen = "" Then
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
				' All ChildRegionen
				'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

				Dim sOrte As String
				' Takes every descendant region and adds this region if it is absent. All of them
				' are then mapped to their Ort GUIDs, which GetAllChildOrte expands further. For a
				' region with two sub-regions, the mapping covers three region GUIDs.
				Dim lstGUIDRegion As List(Of String) = _App.NetObjects.Functions.StringToGUIDList(Me.ChildRegionen_All_GUIDs)
				If Not lstGUIDRegion.Contains(Me.GUID_Region) Then lstGUIDRegion.Add(Me.GUID_Region)

				sOrte = _App.NetObjects.Functions.GetGUIDs_OrtFromGUIDs_Region(lstGUIDRegion, _App)
				_AllOrteAllChildRegionen = _App.NetObjects.Functions.GetAllChildOrte(sOrte, _App, False, False)

			End If

			Return _AllOrteAllChildRegionen

		End Get
	End Property
	Public ReadOnly Property AllGroupOrteAllChildRegionen() As String
		Get

			If _AllGroupOrteAllChildRegionen = "" Then

				Dim sOrte As String
				' Follows the same walk as AllOrteAllChildRegionen, but through the group variants
				' of the Ort helpers.
				Dim lstGUIDRegion As List(Of String) = _App.NetObjects.Functions.StringToGUIDList(Me.ChildRegionen_All_GUIDs)
				If Not lstGUIDRegion.Contains(Me.GUID_Region) Then lstGUIDRegion.Add(Me.GUID_Region)

				sOrte = _App.NetObjects.Functions.GetGUIDs_OrtGroupFromGUIDs_Region(lstGUIDRegion, _App)
				_AllGroupOrteAllChildRegionen = _App.NetObjects.Functions.GetAllChildOrteGroup(sOrte, _App, False)

			End If

			Return _AllGroupOrteAllChildRegionen

		End Get
	End Property

	Public ReadOnly Property ChildRegionen_All_GUIDs() As String
		Get
			' Holds descendants at any depth, taken from GetAllChildRegionen for the normalised
			' GUID and cached as one string.
			If _AllChildRegionen = "" Then _AllChildRegionen = _App.NetObjects.Functions.GetAllChildRegionen((FormatGUID_Std(_GUID_Region)), _App)

			Return _AllChildRegionen

		End Get
	End Property
	Public ReadOnly Property ChildRegionen_GUIDs() As String
		Get
			' Filled once through GetChildOrte with this region's GUID and then served from the
			' cache like the other lists.
			If _ChildRegionen = "" Then _ChildRegionen = _App.NetObjects.Functions.GetChildOrte(FormatGUID_Std(_GUID_Region), _App, "", False)

			Return _ChildRegionen

		End Get
	End Property
	''' <summary>
	''' Zähle die Anzahl der untergeordneten Elemente
	''' </summary>
	''' <returns>Integer</returns>
	Public ReadOnly Property Childs() As Integer
		Get

			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Lese Childs aus Datenbank falls noch nicht geschehen
			If _Childs Is Nothing Then FillChilds()

			' The count comes from the cached _Childs list. Children added after the first read
			' are not seen until ReloadData, or a key setter, clears the cache.
			Return _Childs.Count

		End Get
	End Property
	''' <summary>
	''' Integer
	''' </summary>
	''' <returns>Integer</returns>
	Public ReadOnly Property Parents() As Integer
		Get

			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Lese Parents aus Datenbank falls noch nicht geschehen
			If _Parents Is Nothing Then FillParents()

			' Counts the whole ancestor chain built by FillParents, including a synthetic root
			' entry. For an ordinary region it is at least 1 once the fill succeeds, and it stays
			' 0 for the two fixed roots.
			Return _Parents.Count

		End Get
	End Property
	Public Property Flag_Group() As Boolean
		Get
			Return _Flag_Group
		End Get
		Set(ByVal value As Boolean)
			If value <> _Flag_Group Then
				_Flag_Group = value
				_HasChanges = True
			End If
		End Set
	End Property

	''' <summary>
	''' Default indexer that returns a freshly loaded clsRegion for the child at Index, so every
	''' access runs a new database read. Out-of-range indexes and entries without a GUID give
	''' Nothing instead of throwing.
	''' </summary>
	Default Public ReadOnly Property Child(ByVal Index As Integer) As clsRegion
		Get

			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Lese Childs aus Datenbank falls noch nicht geschehen
			If _Childs Is Nothing Then FillChilds()

			If _Childs.Count = 0 Then Return Nothing
			If Index < 0 Or Index >= _Childs.Count Then Return Nothing

			Dim sGUID As String
			sGUID = FormatGUID_Std(_Childs(Index).GUID_Region)
			If sGUID <> "" Then
				Return New clsRegion(_App, sGUID)
			Else
				Return Nothing
			End If

		End Get
	End Property
	''' <summary>
	''' Index 0 is the top of the chain because FillParents inserts each ancestor at the front, and
	''' the last index is the direct parent. Asking for the synthetic root yields a clsRegion whose
	''' name ReadFromDatabase sets in code.
	''' </summary>
	Public ReadOnly Property Parent(ByVal Index As Integer) As clsRegion
		Get

			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Lese Parents aus Datenbank falls noch nicht geschehen
			If _Parents Is Nothing Then FillParents()

			If Me.Parents = 0 Then Return Nothing
			If Index < 0 Or Index >= Me.Parents Then Return Nothing

			Dim sGUID As String
			sGUID = FormatGUID_Std(_Parents(Index).GUID_Region)
			If sGUID <> "" Then
				Return New clsRegion(_App, sGUID)
			Else
				Return Nothing
			End If

		End Get
	End Property
	''' <summary>
	''' Returns the cached clsRegionDaten entry itself rather than a loaded clsRegion, so no query
	''' runs beyond the first fill.
	''' </summary>
	Public ReadOnly Property ChildData(ByVal Index As Integer) As clsRegionDaten
		Get

			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Lese Childs aus Datenbank falls noch nicht geschehen
			If _Childs Is Nothing Then FillChilds()

			If _Childs.Count = 0 Then Return Nothing
			If Index < 0 Or Index >= _Childs.Count Then Return Nothing

			Return _Childs(Index)

		End Get
	End Property
	Public ReadOnly Property ParentData(ByVal Index As Integer) As clsRegionDaten
		Get

			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Lese Parents aus Datenbank falls noch nicht geschehen
			If _Parents Is Nothing Then FillParents()

			If Me.Parents = 0 Then Return Nothing
			If Index < 0 Or Index >= Me.Parents Then Return Nothing

			Return _Parents(Index)

		End Get
	End Property
	Public ReadOnly Property HasChanges() As Boolean
		Get
			'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
			' Gibt Auskunft darüber, ob ein Datenbank-Update erforderlich ist
			Return _HasChanges

		End Get
	End Property
	Public ReadOnly Property Date_Changed() As Date
		Get

			Return _Date_Changed

		End Get
	End Property
	Public ReadOnly Property Date_Service_Upload() As Date
		Get

			Return _Date_Service_Upload

		End Get
	End Property
	Public ReadOnly Property Date_Service_Download() As Date
		Get

			Return _Date_Service_Download

		End Get
	End Property
	Public ReadOnly Property Date_Create() As Date
		Get

			Return _Date_Create

		End Get
	End Property
	''' <summary>
	''' A NULL or absent Date_Insert is reported as the default Date value.
	''' </summary>
	Public ReadOnly Property Date_Insert() As Date
		Get
			Return _Date_Insert.GetValueOrDefault()
		End Get
	End Property
	Public Property Region() As String
		Get
			Return _Region
		End Get
		Set(ByVal value As String)
			' The name setters compare trimmed old and new text and store the trimmed value.
			' Adding only surrounding spaces therefore leaves _HasChanges untouched.
			If value.Trim <> _Region.Trim Then
				_Region = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Region_English() As String
		Get
			Return _Region_English
		End Get
		Set(ByVal value As String)
			If value.Trim <> _Region_English.Trim Then
				_Region_English = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Region_French() As String
		Get
			Return _Region_French
		End Get
		Set(ByVal value As String)
			If value.Trim <> _Region_French.Trim Then
				_Region_French = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Region_German() As String
		Get
			Return _Region_German
		End Get
		Set(ByVal value As String)
			If value.Trim <> _Region_German.Trim Then
				_Region_German = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Region_Spanish() As String
		Get
			Return _Region_Spanish
		End Get
		Set(ByVal value As String)
			If value.Trim <> _Region_Spanish.Trim Then
				_Region_Spanish = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Euring() As String
		Get
			Return _Euring.ToUpper
		End Get
		Set(ByVal value As String)
			' Input is upper-cased and cut to 5 characters before trimming. For example, "dehe12"
			' becomes "DEHE1".
			value = value.ToUpper
			If value.Length > 5 Then value = value.Substring(0, 5)
			If value.Trim <> _Euring.Trim Then
				_Euring = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Kuerzel() As String
		Get
			Return _Kuerzel
		End Get
		Set(ByVal value As String)
			If value.Trim <> _Kuerzel.Trim Then
				_Kuerzel = value.Trim
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property ID_Regiontyp() As clsEnums.eRegionTyp
		Get
			Return _ID_Regiontyp
		End Get
		Set(ByVal value As clsEnums.eRegionTyp)

			If value <> _ID_Regiontyp Then
				_ID_Regiontyp = value
				_HasChanges = True
			End If

		End Set
	End Property
	Public Property Datum_Start() As Nullable(Of Date)
		Get
			Return _Datum_Start
		End Get
		Set(ByVal value As Nullable(Of Date))
			' Compares both presence and value, so setting the same date, or Nothing twice, does
			' not mark a change. The Value comparison runs only when both sides hold a date.
			If Not value.HasValue Then
				If _Datum_Start.HasValue Then
					_HasChanges = True
					_Datum_Start = Nothing
				End If
			Else
				If Not _Datum_Start.HasValue Then
					_HasChanges = True
					_Datum_Start = value
				Else
					If _Datum_Start.Value <> value Then
						_HasChanges = True
						_Datum_Start = value
					End If
				End If
			End If
			' Any date before the year 1753 is dropped after assignment and still counts as a
			' change. For example, assigning 1700-05-01 leaves Datum_Start as Nothing with
			' _HasChanges True.
			If _Datum_Start.HasValue Then
				If _Datum_Start.Value.Year < 1753 Then
					_HasChanges = True
					_Datum_Start = Nothing
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property Regiontyp() As String
		Get
			' Gives the text form of ID_Regiontyp as returned by clsEnums.GetEnumDescription.
			Return clsEnums.GetEnumDescription(ID_Regiontyp)
		End Get
	End Property
	Public Property GUID_Parent() As String
		Get
			Return FormatGUID_Std(_GUID_Parent)
		End Get
		Set(ByVal value As String)
			' Guid.Empty in text form is turned into "", so both mean no parent.
			Dim emptyGuid As Guid = Guid.Empty
			If GUID_Equal(emptyGuid.ToString, value) Then value = ""

			' An unchanged parent returns early. Otherwise the new parent is taken only when
			' CanBeParent accepts it, and a refused value is dropped without error, so callers
			' must read GUID_Parent back to learn whether the move happened.
			If GUID_Equal(value, _GUID_Parent) Then Return
			If CanBeParent(FormatGUID_Std(value)) Then
				_GUID_Parent = FormatGUID_Std(value)
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property GUID_User() As String
		Get
			Return FormatGUID_Std(_GUID_User)
		End Get
		Set(ByVal value As String)
			Dim emptyGuid As Guid = Guid.Empty
			If GUID_Equal(emptyGuid.ToString, value) Then value = ""

			' Unlike GUID_Parent, this setter does no validation: any different value is
			' normalised and stored.
			If Not GUID_Equal(value, _GUID_User) Then
				_GUID_User = FormatGUID_Std(value.Trim)
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property GUID_Zentrale() As String
		Get
			Return FormatGUID_Std(_GUID_Zentrale)
		End Get
		Set(ByVal value As String)

			Dim emptyGuid As Guid = Guid.Empty
			If GUID_Equal(emptyGuid.ToString, value) Then value = ""

			If Not GUID_Equal(value, _GUID_Zentrale) Then
				_GUID_Zentrale = FormatGUID_Std(value.Trim)
				_HasChanges = True
			End If

		End Set
	End Property
	Public Property Flag_Visible() As Boolean
		Get
			Return _Flag_Visible
		End Get
		Set(ByVal value As Boolean)
			If value <> _Flag_Visible Then
				_Flag_Visible = value
				_HasChanges = True
			End If
		End Set
	End Property

	Public Property Flag_Valid() As Boolean
		Get
			Return _Flag_Valid
		End Get
		Set(ByVal value As Boolean)
			If value <> _Flag_Valid Then
				_Flag_Valid = value
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Flag_BatBaseRegion() As Boolean
		Get
			Return _Flag_BatBaseRegion
		End Get
		Set(ByVal value As Boolean)
			If value <> _Flag_BatBaseRegion Then
				_Flag_BatBaseRegion = value
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Flag_BirdBaseRegion() As Boolean
		Get
			Return _Flag_BirdBaseRegion
		End Get
		Set(ByVal value As Boolean)
			If value <> _Flag_BirdBaseRegion Then
				_Flag_BirdBaseRegion = value
				_HasChanges = True
			End If
		End Set
	End Property
	Public Property Flag_Service() As Boolean
		Get
			Return _Flag_Service
		End Get
		Set(ByVal value As Boolean)
			' Once the flag is set and an upload date after the year 2000 is recorded, the flag
			' can no longer be cleared. For example, with _Flag_Service True and
			' Date_Service_Upload in 2015, setting False is ignored. Before any upload, the flag
			' can be switched freely.
			If Me.Flag_Service = value Then Return

			If _Flag_Service And _Date_Service_Upload.Year > 2000 Then Return

			_HasChanges = True
			_Flag_Service = value
		End Set
	End Property
	''' <summary>
	''' Joins the ancestor GUIDs, root first, into one comma-separated string. Each GUID is in the
	''' form FormatGUID produces for this connection, the same form this class uses in its SQL
	''' conditions.
	''' </summary>
	Public ReadOnly Property Parents_GUIDs As String
		Get
			Dim sb As New System.Text.StringBuilder
			If _Parents Is Nothing Then FillParents()

			If Me.Parents = 0 Then Return ""

			For x = 0 To Me.Parents - 1
				If sb.ToString = "" Then
					sb.Append(FormatGUID(_Parents(x).GUID_Region, _App.Database.OLEDBConnection, ",", True))
				Else
					sb.Append("," & FormatGUID(_Parents(x).GUID_Region, _App.Database.OLEDBConnection, ",", True))
				End If
			Next

			Return sb.ToString

		End Get
	End Property
	''' <summary>
	''' Builds a backslash path of ancestor names from the root down, such as "Räumliche
	''' Einheiten\A\B" for a region whose parent B lies under A under the top root. The region's own
	''' name is not part of the path.
	''' </summary>
	Public ReadOnly Property Parents_Path As String
		Get
			Dim sb As New System.Text.StringBuilder
			If _Parents Is Nothing Then FillParents()

			If Me.Parents = 0 Then Return ""

			For x = 0 To Me.Parents - 1
				If sb.ToString = "" Then
					sb.Append(_Parents(x).Region)
				Else
					sb.Append("\" & _Parents(x).Region)
				End If
			Next

			Return sb.ToString

		End Get
	End Property
#End Region

	''' <summary>
	''' The application is set first because ReadFromDatabase needs its connection. _ID_Region is
	''' reset to 0 so the ID is looked up from the GUID.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication, ByVal GUID_Region As String)

		MyBase.New()
		Me.Application = Application

		_GUID_Region = FormatGUID_Std(GUID_Region)
		_ID_Region = 0

		ReadFromDatabase()


	End Sub
	''' <summary>
	''' Discards all cached lists and any unsaved edits, then rereads the row by the current GUID or
	''' ID.
	''' </summary>
	Public Sub ReloadData()

		ReadFromDatabase()


	End Sub

	''' <summary>
	''' Walks up from the direct parent, one row per pass, inserting each ancestor at index 0 so the
	''' list ends root-first. It stops at an empty parent, at either fixed root GUID, or at a parent
	''' GUID with no row. For C under B under A under the top root, the passes insert B, then A,
	''' then the root entry, giving [root, A, B]. The loop ends only at such a stop, so the
	''' GUID_Parent links must form no cycle; CanBeParent guards this for parents set here.
	''' </summary>
	Private Function FillParents() As Boolean

		Dim dsRegionen As DataSet
		Dim aRegionDaten As clsRegionDaten
		Dim sGUID_Parent As String = ""
		_Parents = New List(Of clsRegionDaten)

		' The two fixed roots have no ancestors, so an empty list is returned and counted as
		' success.
		If FormatGUID_Std(_GUID_Region) = "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}" Then
			Return True
		ElseIf FormatGUID_Std(_GUID_Region) = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}" Then
			Return True
		End If

		If _App.Database.OLEDBConnection Is Nothing Then Return False

		If _GUID_Region = "" And _ID_Region = 0 Then Return False
		sGUID_Parent = FormatGUID_Std(_GUID_Parent)

		Do

			Select Case FormatGUID_Std(sGUID_Parent)

				' With no parent, the region hangs under the unassigned pseudo-root, which is
				' added as the topmost entry.
				Case ""
					aRegionDaten = New clsRegionDaten(Me.Application)
					With aRegionDaten
						.GUID_Region = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
						.NumChilds = 0
						.Region = "Räumliche Einheiten ohne Zuordnung"
						.Kuerzel = ""
						.IsGroup = True
					End With

					_Parents.Insert(0, aRegionDaten)
					Return True

				Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
					aRegionDaten = New clsRegionDaten(Me.Application)
					With aRegionDaten
						.GUID_Region = "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
						' The top root's child count includes only non-deleted, visible regions
						' whose parent is this root. NZ turns a NULL result into 0.
						.NumChilds = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) FROM tblRegionen WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent=" & FormatGUID("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
						.Region = "Räumliche Einheiten".Trim
						.Kuerzel = ""
						.IsGroup = True
					End With
					_Parents.Insert(0, aRegionDaten)
					Return True
				Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
					aRegionDaten = New clsRegionDaten(Me.Application)
					With aRegionDaten
						.GUID_Region = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
						.NumChilds = 0
						.Region = "Räumliche Einheiten ohne Zuordnung"
						.Kuerzel = ""
						.IsGroup = True
					End With

					_Parents.Insert(0, aRegionDaten)

					Return True
				Case Else
					'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Lese Verzeichnis
					dsRegionen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
					"SELECT GUID_Region AS GUID_Region," & _
					"Region AS Region," & _
					"Kuerzel AS Kuerzel," & _
					"GUID_Parent AS GUID_Parent," & _
					"Flag_Group AS Flag_Group," & _
					"GUID_Zentrale AS GUID_Zentrale " & _
					"FROM tblRegionen A " & _
					"WHERE GUID_Region=" & FormatGUID(sGUID_Parent, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _
					False, _
					_App.Database.OLEDBTransaction, _
					True, 0)

					' A parent GUID with no row ends the walk. Entries collected so far are kept,
					' and the fallback after the loop applies only when nothing was found.
					If dsRegionen.Tables(0).Rows.Count = 0 Then Exit Do

					' The next parent is read before the entry is built, so the following pass
					' moves one level up.
					sGUID_Parent = FormatGUID_Std(NZ(dsRegionen.Tables(0).Rows(0).Item("GUID_Parent"), "").ToString)

					''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
					' Füge Region in die Pfadliste ein
					aRegionDaten = New clsRegionDaten(Me.Application)
					With aRegionDaten
						.GUID_Region = FormatGUID_Std(NZ(dsRegionen.Tables(0).Rows(0).Item("GUID_Region"), "").ToString)
						.GUID_Zentrale = FormatGUID_Std(NZ(dsRegionen.Tables(0).Rows(0).Item("GUID_Zentrale"), "").ToString)
						.Region = NZ(dsRegionen.Tables(0).Rows(0).Item("Region"), "")
						.Kuerzel = NZ(dsRegionen.Tables(0).Rows(0).Item("Kuerzel"), "")
						.IsGroup = NZ(dsRegionen.Tables(0).Rows(0).Item("Flag_Group"), 0)

					End With

					_Parents.Insert(0, aRegionDaten)

			End Select
		Loop

		If _Parents.Count = 0 Then

			aRegionDaten = New clsRegionDaten(Me.Application)
			With aRegionDaten
				.GUID_Region = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
				.NumChilds = 0
				.Region = "Räumliche Einheiten ohne Zuordnung"
				.Kuerzel = ""
				.IsGroup = True
			End With

			_Parents.Insert(0, aRegionDaten)

			Return True

		Else

			Return True

		End If

	End Function
	''' <summary>
	''' An element with a positive owner that differs from the user's owner is refused with a fixed
	''' message. Otherwise the decision comes from clsGlobalFunctions.CanEditRegion. CanEditText is
	''' written here only in the owner case.
	''' </summary>
	Public Function CanEdit(ByRef CanEditText As String) As Boolean


		If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then
			CanEditText = "Dieses Element ist ein offizielles Element. Sie besitzen keine Rechte zum Bearbeiten dieses offiziellen Elementes."
			Return False
		End If


		Return NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditRegion(_App, GUID_Region, GUID_User, CanEditText)


	End Function
	''' <summary>
	''' Applies the same owner rule as CanEdit, then delegates the check to CanDeleteRegion.
	''' </summary>
	Public Function CanDelete(ByRef CanDeleteText As String) As Boolean


		If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then
			CanDeleteText = "Dieses Element ist ein offizielles Element. Sie besitzen keine Rechte zum Löschen dieses offiziellen Elementes."
			Return False
		End If


		Return NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanDeleteRegion(_App, GUID_Region, GUID_User, CanDeleteText)


	End Function

	''' <summary>
	''' For an ordinary region, reads the direct children that are not deleted, are visible and have
	''' this GUID as parent. For the unassigned pseudo-root, it collects orphaned regions instead,
	''' with one query per DBMS family, leaving out children of the top root. Without a connection
	''' or a GUID, it leaves an empty list and returns False.
	''' </summary>
	Private Function FillChilds() As Boolean

		Dim dsOrte As DataSet
		Dim aRegionDaten As clsRegionDaten
		Dim sQuery As String
		Dim sbQuery As New Text.StringBuilder


		_Childs = New List(Of clsRegionDaten)

		If _App.Database.OLEDBConnection Is Nothing Then Return False

		If _GUID_Region = "" Then Return False

		If GUID_Equal(_GUID_Region, "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}") Then

			Select Case _App.Database.DBMS
				' MySQL and PostgreSQL use a UNION of two sets: rows whose parent GUID matches no
				' region, excluding the top root as parent, and rows with a NULL parent. This
				' branch does not filter on Flag_Visible.
				Case eDBMS.eMySQL, eDBMS.ePostGreSQL
					'-- 1. Alle Elemente ohne Parent (ein vorhanden ist)
					'-- 2. Alle Elemente ohne Parent 

					sbQuery.Append("SELECT A.* FROM (")
					sbQuery.Append("SELECT GUID_Region AS 'GUID_Region', GUID_Parent AS 'GUID_Parent', Flag_Group AS 'Flag_Group', Region AS 'Region',Kuerzel AS 'Kuerzel', ID_Regiontyp AS 'ID_Regiontyp', GUID_Zentrale AS 'GUID_Zentrale' FROM tblRegionen B ")
					sbQuery.Append("WHERE Flag_Deleted=0 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Region FROM tblRegionen) AND NOT GUID_Parent IN (" & FormatGUID("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", _App.Database.OLEDBConnection, ",", True) & ") UNION ")
					sbQuery.Append("SELECT GUID_Region AS 'GUID_Region', GUID_Parent AS 'GUID_Parent', Flag_Group AS 'Flag_Group', Region AS 'Region',Kuerzel AS 'Kuerzel', ID_Regiontyp AS 'ID_Regiontyp', GUID_Zentrale AS 'GUID_Zentrale' FROM tblRegionen C ")
					sbQuery.Append("WHERE Flag_Deleted=0 AND GUID_Parent IS NULL) A ")

					'-- Korrigiere das AS xxx Syntax Fehler
					ReplaceAsStatements(sbQuery, _App.Database.OLEDBConnection)

					sQuery = sbQuery.ToString

				Case Else
					' Other systems find orphans with a LEFT OUTER JOIN, keeping visible rows
					' where no parent row matched or the parent is NULL. Rows under the top root
					' can match this join and are skipped in the loop below.
					sQuery = "SELECT A.GUID_Region,A.GUID_Parent,A.Region,A.Kuerzel,A.Flag_Group,A.ID_Regiontyp,A.GUID_Zentrale " & _
									"FROM tblRegionen A LEFT OUTER JOIN tblRegionen B ON A.GUID_Parent=B.GUID_Region " & _
									"WHERE A.Flag_Deleted=0 AND A.Flag_Visible=1 AND (B.GUID_Region IS NULL OR A.GUID_Parent IS NULL)"

			End Select

		Else

			sQuery = "SELECT GUID_Region AS GUID_Region," & _
			"GUID_Parent AS GUID_Parent," & _
			"Flag_Group AS Flag_Group," & _
			"Region AS Region," & _
			"Kuerzel AS Kuerzel," & _
			"ID_Regiontyp AS ID_Regiontyp, " & _
			"GUID_Zentrale AS GUID_Zentrale " & _
			"FROM tblRegionen A " & _
			"WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True)

		End If

		dsOrte = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sQuery, _App.Database.CommandTimeOut, _
		False, _
		_App.Database.OLEDBTransaction, _
		True, 0)

		For Each rwOrte As Data.DataRow In dsOrte.Tables(0).Rows

			Select Case _App.Database.DBMS
				Case eDBMS.eMySQL, eDBMS.ePostGreSQL
					'-- nu tun...
				Case Else
					' This filter applies only to the join-based query, because the UNION query
					' already excludes the top root as parent in SQL.
					If GUID_Equal(_GUID_Region, "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}") Then
						'-- Sonderregion Räumliche Einheiten ohne Zuordnung
						If GUID_Equal(NZ(rwOrte("GUID_Parent"), "").ToString, "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}".ToString) Then Continue For
					End If
			End Select

			aRegionDaten = New clsRegionDaten(Application)
			With aRegionDaten
				.GUID_Region = FormatGUID_Std(NZ(rwOrte("GUID_Region"), "").ToString)
				.Region = NZ(rwOrte("Region"), "")
				.Kuerzel = NZ(rwOrte("Kuerzel"), "")
				' A NULL ID_Regiontyp becomes 0 and is shown through the enum description like any
				' other value.
				.Regiontyp = clsEnums.GetEnumDescription(CType(CInt(NZ(rwOrte("ID_Regiontyp"), 0)), clsEnums.eRegionTyp))
				.IsGroup = NZ(rwOrte("Flag_Group"), 0)

			End With

			_Childs.Add(aRegionDaten)

		Next

		Return True

	End Function

	''' <summary>
	''' Always starts with ClearData, so a failed read leaves an emptied object rather than the
	''' previous region. If the connection was closed, it is opened here and closed again on each
	''' later return path, giving it back in the state the caller had.
	''' </summary>
	Private Function ReadFromDatabase() As Boolean

		Dim dsRegion As DataSet
		Dim tblBase As clsTable
		Dim sQuery As New Text.StringBuilder
		Dim bHasOpened As Boolean = False
		Dim iID_Region As Integer

		ClearData()

		If _App.Database.OLEDBConnection Is Nothing Then Return False

		If _GUID_Region = "" And _ID_Region = 0 Then Return False

		If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then
			bHasOpened = True
			_App.Database.OLEDBConnection.Open()
		End If

		' When only an ID is known, the GUID is looked up by that ID first, because the row query
		' below selects by GUID.
		If _GUID_Region.Trim = "" Then _GUID_Region = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Region", "tblRegionen", "ID_Region=" & _ID_Region, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

		' The fixed roots get their display name and group flag in code and return True without
		' reading a row, leaving _ID_Region as it was.
		Select Case FormatGUID_Std(_GUID_Region)
			Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
				_Region = "Räumliche Einheiten"
				_Flag_Group = True
				_HasChanges = False
				If bHasOpened Then _App.Database.OLEDBConnection.Close()
				Return True
			Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
				_Region = "Räumliche Einheiten ohne Zuordnung"
				_Flag_Group = True
				_HasChanges = False
				If bHasOpened Then _App.Database.OLEDBConnection.Close()
				Return True
		End Select

		' With a GUID but no ID, the ID is fetched first. Finding none means the row is gone, so
		' the object is cleared and False is returned.
		If FormatGUID_Std(_GUID_Region) <> "" And _ID_Region = 0 Then
			iID_Region = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Region", "tblRegionen", "GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
			If iID_Region = 0 Then
				' Record ist extern gelöscht worden ...
				ClearData()
				If bHasOpened Then _App.Database.OLEDBConnection.Close()
				Return False
			Else
				_ID_Region = iID_Region
			End If
		End If


		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' Lese Region
		tblBase = New clsTable(clsTables.eTables.tblRegionen)
		' The column list comes from the clsTable definition of tblRegionen for this schema and
		' DBMS. ReplaceAsStatements then adjusts its AS aliases for the connection.
		sQuery.Append("SELECT " & tblBase.FieldsSQL(_App.Database.Schema, False, False, _App.Database.DBMS, Nothing))

		ReplaceAsStatements(sQuery, _App.Database.OLEDBConnection)

		' A non-empty schema is placed directly before the table name, so it must already carry
		' its own separator.
		If _App.Database.Schema.Trim <> "" Then
			sQuery.Append(" FROM " & _App.Database.Schema.Trim & "tblRegionen WHERE GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True))
		Else
			sQuery.Append(" FROM tblRegionen WHERE GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True))
		End If

		dsRegion = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sQuery.ToString, _App.Database.CommandTimeOut, _
				False, _
				_App.Database.OLEDBTransaction, _
				True, 0)

		' Only a single matching row fills the fields. Zero or several rows return False, with the
		' object still cleared.
		If dsRegion.Tables(0).Rows.Count = 1 Then
			_GUID_Region = FormatGUID_Std(NZ(dsRegion.Tables(0).Rows(0).Item("GUID_Region").ToString, ""))
			_GUID_User = FormatGUID_Std(NZ(dsRegion.Tables(0).Rows(0).Item("GUID_User").ToString, ""))
			_GUID_Zentrale = FormatGUID_Std(NZ(dsRegion.Tables(0).Rows(0).Item("GUID_Zentrale").ToString, ""))
			_GUID_Replace = FormatGUID_Std(NZ(dsRegion.Tables(0).Rows(0).Item("GUID_Replace").ToString, ""))
			_ID_Region = NZ(dsRegion.Tables(0).Rows(0).Item("ID_Region"), 0)
			_ID_Owner = NZ(dsRegion.Tables(0).Rows(0).Item("ID_Owner"), 0)
			_Region = NZ(dsRegion.Tables(0).Rows(0).Item("Region"), "")
			_Kuerzel = NZ(dsRegion.Tables(0).Rows(0).Item("Kuerzel"), "")
			_Euring = NZ(dsRegion.Tables(0).Rows(0).Item("Euring"), "")

			' A default Date in Date_Create or Date_Changed is replaced by the current time, while
			' the two service dates are reset to the default value instead. Each check compares
			' the date's text with a fixed day-first format.
			_Date_Create = NZ(dsRegion.Tables(0).Rows(0).Item("Date_Create"), Nothing)
			If _Date_Create.ToString = "01.01.0001 00:00:00" Then _Date_Create = Now()
			' Date_Insert is read only when the result has that column. Otherwise it keeps the
			' Nothing set by ClearData.
			If dsRegion.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(dsRegion.Tables(0).Rows(0).Item("Date_Insert"), False)
			_Date_Service_Upload = NZ(dsRegion.Tables(0).Rows(0).Item("Date_Service_Upload"), Nothing)
			If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then _Date_Service_Upload = Nothing
			_Date_Service_Download = NZ(dsRegion.Tables(0).Rows(0).Item("Date_Service_Download"), Nothing)
			If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then _Date_Service_Download = Nothing
			_Date_Changed = NZ(dsRegion.Tables(0).Rows(0).Item("Date_Changed"), Nothing)
			If _Date_Changed.ToString = "01.01.0001 00:00:00" Then _Date_Changed = Now()
			_Datum_Start = DBValueToNullableDate(dsRegion.Tables(0).Rows(0).Item("Datum_Start"), True)

			_ID_Regiontyp = NZ(dsRegion.Tables(0).Rows(0).Item("ID_Regiontyp"), 0)
			_Region = NZ(dsRegion.Tables(0).Rows(0).Item("Region"), "")
			_Region_English = NZ(dsRegion.Tables(0).Rows(0).Item("Region_English"), "")
			_Region_French = NZ(dsRegion.Tables(0).Rows(0).Item("Region_French"), "")
			_Region_German = NZ(dsRegion.Tables(0).Rows(0).Item("Region_German"), "")
			_Region_Spanish = NZ(dsRegion.Tables(0).Rows(0).Item("Region_Spanish"), "")
			_GUID_Parent = FormatGUID_Std(NZ(dsRegion.Tables(0).Rows(0).Item("GUID_Parent").ToString, ""))

			' Flags may be NULL in the row; NZ turns them into 0, which reads as False.
			_Flag_Service = NZ(dsRegion.Tables(0).Rows(0).Item("Flag_Service"), 0)
			_Flag_Visible = NZ(dsRegion.Tables(0).Rows(0).Item("Flag_Visible"), 0)
			_Flag_Deleted = NZ(dsRegion.Tables(0).Rows(0).Item("Flag_Deleted"), 0)
			_Flag_Valid = NZ(dsRegion.Tables(0).Rows(0).Item("Flag_Valid"), 0)
			_Flag_BatBaseRegion = NZ(dsRegion.Tables(0).Rows(0).Item("Flag_BatBaseRegion"), 0)
			_Flag_BirdBaseRegion = NZ(dsRegion.Tables(0).Rows(0).Item("Flag_BirdBaseRegion"), 0)
			_Flag_Group = NZ(dsRegion.Tables(0).Rows(0).Item("Flag_Group"), 0)
			_HasChanges = False

			If bHasOpened Then _App.Database.OLEDBConnection.Close()

			Return True

		Else

			If bHasOpened Then _App.Database.OLEDBConnection.Close()

			Return False

		End If

	End Function

	''' <summary>
	''' Refuses to save without a connection, for an official element of another owner, for the two
	''' fixed roots, or when CanEdit says no. It returns True at once when nothing changed, even for
	''' a fixed root. A new region gets its key and user and is INSERTed; an existing one is
	''' rewritten in full by UPDATE. After a successful write, the parent is marked as a group and
	''' the region combo-box datasets are refreshed.
	''' </summary>
	Public Function Store() As Boolean

		Dim sQuery As New Text.StringBuilder
		Dim sSQLNULLAsString As String

		If _App.Database.OLEDBConnection Is Nothing Then Return False

		If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Return False

		If Not _HasChanges Then Return True

		Select Case FormatGUID_Std(_GUID_Region)
			Case "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
				Return False
			Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
				Return False
		End Select

		Dim sMessage As String = ""
		If Not CanEdit(sMessage) Then Return False

		' A region that was never stored gets a new GUID here, so the statement below always has a
		' key. A missing user is taken from the current application user.
		If _GUID_Region = "" Then _GUID_Region = FormatGUID_Std(Guid.NewGuid.ToString)
		If _GUID_User.Trim = "" Then _GUID_User = FormatGUID_Std(_App.User.GUID_User)
		' Holds the current time formatted for the connection. It fills Date_Create, Date_Insert
		' and Date_Changed on insert, and only Date_Changed on update.
		sSQLNULLAsString = FormatDate(Now, _App.Database.OLEDBConnection, False)
		' A region that other rows already name as their parent is forced to be a group before
		' saving. This count includes deleted children, unlike HasChilds.
		If Not _Flag_Group Then
			If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRegionen", _
																			"GUID_Parent=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then _Flag_Group = True
		End If

		' INSERT or UPDATE is chosen by whether a row with this GUID exists, not by _ID_Region.
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Region", "tblRegionen", _
																			 "GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then

			' The new ID is the current maximum plus one, so a highest ID_Region of 41 gives 42.
			_ID_Region = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Region", "tblRegionen", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1

			sQuery.Append("INSERT INTO tblRegionen (")
			sQuery.Append("GUID_Region,GUID_Replace,ID_Region,ID_Owner,Flag_Group,")
			sQuery.Append("Region,Kuerzel,Euring,Flag_Valid,ID_Regiontyp,")
			sQuery.Append("Region_German,Region_English,Region_French,Region_Spanish,")
			sQuery.Append("GUID_Parent,GUID_User,Flag_Service,Date_Create,Date_Insert,Date_Changed,Flag_Deleted,Flag_Visible,")
			sQuery.Append("Flag_BatBaseRegion,Flag_BirdBaseRegion,GUID_Zentrale,Datum_Start")
			sQuery.Append(") VALUES (")
			sQuery.Append(FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection, ",", True) & "," & _ID_Region & "," & _ID_Owner & "," & FormatBoolean(_Flag_Group, _App.Database.OLEDBConnection) & ",")
			sQuery.Append(FormatValue(_Region.Trim, True, True, "", _App.Database.DBMS, True, False, False) & "," & FormatValue(_Kuerzel.Trim, True, True, "", Nothing, False, False, False) & "," & FormatValue(_Euring.Trim, True, True, "", Nothing, False, False, False) & "," & FormatBoolean(_Flag_Valid, _App.Database.OLEDBConnection) & "," & _ID_Regiontyp & ",")
			sQuery.Append(FormatValue(_Region_German.Trim, True, True, "", Nothing, False, False, False) & "," & FormatValue(_Region_English.Trim, True, True, "", Nothing, False, False, False) & ",")
			sQuery.Append(FormatValue(_Region_French.Trim, True, True, "", Nothing, False, False, False) & "," & FormatValue(_Region_Spanish.Trim, True, True, "", Nothing, False, False, False) & ",")
			sQuery.Append(FormatGUID(_GUID_Parent, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & ",")
			sQuery.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & sSQLNULLAsString & "," & sSQLNULLAsString & "," & sSQLNULLAsString & ",")
			sQuery.Append(FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",")

			sQuery.Append(FormatBoolean(_Flag_BatBaseRegion, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_BirdBaseRegion, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Zentrale, _App.Database.OLEDBConnection, ",", True) & "," & FormatDate(_Datum_Start, _App.Database.OLEDBConnection, False))

			sQuery.Append(")")

			_App.NetObjects.Query.InitQuery(sQuery.ToString)

		Else

			sQuery.Append("UPDATE tblRegionen SET ")
			sQuery.Append("GUID_Replace=" & FormatGUID(_GUID_Replace, Application.Database.OLEDBConnection, ",", True) & ",")
			sQuery.Append("Region=" & FormatValue(_Region.Trim, True, True, "", _App.Database.DBMS, True, False, False) & ",")
			sQuery.Append("ID_Owner=" & _ID_Owner & ",")
			sQuery.Append("Kuerzel=" & FormatValue(_Kuerzel.Trim, True, True, "", Nothing, False, False, False) & ",")
			sQuery.Append("Euring=" & FormatValue(_Euring.Trim, True, True, "", Nothing, False, False, False) & ",")
			sQuery.Append("Flag_Valid=" & FormatBoolean(_Flag_Valid, _App.Database.OLEDBConnection) & ", ID_Regiontyp=" & ID_Regiontyp & ", ")
			sQuery.Append("Region_German=" & FormatValue(_Region_German.Trim, True, True, "", Nothing, False, False, False) & ", Region_English=" & FormatValue(_Region_English.Trim, True, True, "", Nothing, False, False, False) & ",")
			sQuery.Append("Region_French=" & FormatValue(_Region_French.Trim, True, True, "", Nothing, False, False, False) & ", Region_Spanish=" & FormatValue(_Region_Spanish.Trim, True, True, "", Nothing, False, False, False) & ", ")
			sQuery.Append("GUID_Parent=" & FormatGUID(_GUID_Parent, _App.Database.OLEDBConnection, ",", True) & ", GUID_User=" & FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & ",")
			sQuery.Append("Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",")
			sQuery.Append("Date_Changed=" & sSQLNULLAsString & ",Flag_Deleted=" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & ",Flag_Visible=" & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ", Flag_Group=" & FormatBoolean(_Flag_Group, _App.Database.OLEDBConnection) & ",")
			sQuery.Append("Flag_BatBaseRegion=" & FormatBoolean(_Flag_BatBaseRegion, _App.Database.OLEDBConnection) & ", Flag_BirdBaseRegion=" & FormatBoolean(_Flag_BirdBaseRegion, _App.Database.OLEDBConnection) & ",GUID_Zentrale=" & FormatGUID(_GUID_Zentrale, _App.Database.OLEDBConnection, ",", True) & ",Datum_Start=" & FormatDate(_Datum_Start, _App.Database.OLEDBConnection, False))

			sQuery.Append(" WHERE GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True))

			_App.NetObjects.Query.InitQuery(sQuery.ToString)

		End If

		' Zero affected rows counts as failure and keeps _HasChanges set, so a later Store tries
		' again.
		If _App.NetObjects.Query.ExecuteNonQuery > 0 Then

			If FormatGUID_Std(_GUID_Parent) <> "" Then
				' The parent's Flag_Group and Date_Changed are updated only when its Flag_Group is
				' NULL or 0.
				_App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblRegionen Set Flag_Group=" & FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Region=" & FormatGUID(_GUID_Parent, _App.Database.OLEDBConnection, ",", True) & " And (Flag_Group Is NULL Or Flag_Group=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
			End If

			_App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten)
			_App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten_ListView)
			_HasChanges = False

		Else

			Return False

		End If

		Return True

	End Function

	''' <summary>
	''' Builds a new clsDataCounter on every read, with three counts: non-deleted child regions,
	''' rows in tblGeometrieRegionMapping for this region, and non-deleted tblBeobachter rows for
	''' this region. Delete uses its Sum to refuse removing a region that is still in use.
	''' </summary>
	Public ReadOnly Property UseStatus() As clsDataCounter
		Get

			Dim oUseStatus As New clsDataCounter

			With oUseStatus

				.Addition("tblRegionen", NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRegionen", "Flag_Deleted=0 AND GUID_Parent=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0), "Räumliche Einheiten (untergeordnete Elemente)")
				.Addition("tblGeometrieRegionMapping", NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieRegionMapping", "GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0), "Ortszuordnung")
				.Addition("tblBeobachter", NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0), "Beobachter / Zentralen")

			End With

			Return oUseStatus


		End Get

	End Property

	''' <summary>
	''' Resets every stored value and cache to the state of an unloaded region. It keeps
	''' _GUID_Region and _ID_Region so that ReadFromDatabase can still find the row.
	''' </summary>
	Private Sub ClearData()

		_Region = ""
		_Region_English = ""
		_Region_French = ""
		_Region_German = ""
		_Region_Spanish = ""

		_AllChildRegionen = ""
		_Orte = ""
		_AllOrte = ""
		_AllOrteAllChildRegionen = ""
		_AllGroupOrteAllChildRegionen = ""
		_ChildRegionen = ""

		_ID_Regiontyp = Nothing
		_ID_Owner = 0
		_Kuerzel = ""
		_Euring = ""
		_GUID_Parent = ""
		_GUID_User = ""
		_GUID_Replace = ""

		' A cleared region counts as visible and valid.
		_Flag_Visible = True
		_Flag_Deleted = False
		_Flag_Valid = True
		_Flag_BatBaseRegion = False
		_Flag_BirdBaseRegion = False
		_Flag_Group = False

		_Childs = Nothing
		_Parents = Nothing

		_HasChanges = False
		_Flag_Service = False
		_Date_Changed = Nothing
		_Date_Create = Nothing
		_Date_Insert = Nothing
		_Date_Service_Download = Nothing
		_Date_Service_Upload = Nothing
		_Datum_Start = Nothing
		_Childs = Nothing
		_Parents = Nothing


	End Sub
	''' <summary>
	''' Decides whether sGUID_Region may become this region's parent. A region without a GUID
	''' accepts any parent, since nothing can point to it yet. The unassigned pseudo-root and the
	''' region itself are refused, and the current parent is allowed again. Otherwise the candidate
	''' is refused when this region appears among its ancestors. For example, for A with child B,
	''' making B the parent of A finds A among B's ancestors and is refused.
	''' </summary>
	Public Function CanBeParent(ByVal sGUID_Region As String) As Boolean
		Dim sParent As String
		Dim sTestID As String

		If _GUID_Region.Trim = "" Then Return True

		sTestID = FormatGUID_Std(sGUID_Region)

		If sTestID = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}" Then
			' Sonderkatgorie "Räumliche Einheiten ohne Zuordnung" darf nicht als Child verwendet werden
			Return False
		ElseIf sTestID = FormatGUID_Std(_GUID_Region) Then
			' Katgorie darf sich nicht auf sich selbst beziehen
			Return False
		ElseIf sTestID = FormatGUID_Std(_GUID_Parent) Then
			' Verschieben der Kategorie in die selbe Parent-Kategorie soll möglich sein ...
			Return True
		Else
			sParent = _App.NetObjects.Functions.GetAllParentsRegionen(FormatGUID_Std(sGUID_Region), _App)
			' The ancestor list is searched as one string with Contains, so both sides must be in
			' the FormatGUID_Std form.
			If sParent.Contains(FormatGUID_Std(_GUID_Region)) Then
				' Es darf sich kein erzeugte Rekursion ergeben
				Return False
			Else
				Return True
			End If
		End If

	End Function
	''' <summary>
	''' Marks the region as deleted rather than removing its row. Without a replacement, it refuses
	''' while UseStatus reports any use. With a replacement GUID, ReplaceGUIDRegion is called with
	''' the old and new GUID first, and the new one is kept as GUID_Replace. The flags are then
	''' stored, and only after that are the details removed and the combo-box datasets, including
	''' Beobachter, refreshed.
	''' </summary>
	Public Function Delete(Optional ByVal GUID_Replace As String = "") As Boolean

		Dim sMessage As String = ""

		If Not CanDelete(sMessage) Then Return False

		' An explicit Nothing and the default "" take the same path: deleting is blocked while
		' anything still uses the region.
		If GUID_Replace Is Nothing Then
			' Check-Replacement (gelöscht bei Verwendung)
			If Me.UseStatus.Sum > 0 Then Return False
		Else
			If GUID_Replace.ToString.Trim = "" Then
				' Check-Replacement (gelöscht bei Verwendung)
				If Me.UseStatus.Sum > 0 Then Return False
			End If
		End If

		' Check-Replacement (gelöscht bei Verwendung)
		' Replace Element according Delete
		If GUID_Replace IsNot Nothing Then
			If GUID_Replace.Trim <> "" Then
				_App.NetObjects.Functions.ReplaceGUIDRegion(_App, _GUID_Region, GUID_Replace)
				_GUID_Replace = FormatGUID_Std(GUID_Replace)
			End If
		End If

		' Details are removed only after the flags are set and stored.

		Flag_Deleted = True
		' Setting through the properties rather than the fields raises _HasChanges only when a
		' flag really changes. If both flags were already set, Store returns True without writing.
		Flag_Visible = False

		'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' Lösche Region
		If Not Store() Then Return False

		' Runs only after a successful Store, so a failed save leaves the details in place.
		_App.NetObjects.Functions.DeleteGUIDRegionDetails(_App, _GUID_Region)

		_App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten)
		_App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten_ListView)
		_App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

		Return True

	End Function

End Class
