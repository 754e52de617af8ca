' Keeps one tblAtlas row in memory, loads it by GUID, ID or name through ReadFromDatabase, and
' writes it back as an INSERT or UPDATE in Store. Setters trim and compare their input and raise
' _HasChanges only on a real change, and Store skips the database while that flag is off. CanEdit,
' CanStore and CanDelete check owner rights, the atlas name and locked dependent data, and
' CanStore leaves its message in LastCanStoreErrors. Delete detaches or re-points the records that
' use the atlas, then marks it deleted and hidden and passes it to Store.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports System.Text

Public Class clsAtlas

#Region " Fields "

	''' <summary>
	''' Keys of the loaded row. ClearData leaves both untouched, so a reload keeps the key, and the
	''' GUID and ID setters blank the other key before calling ReadFromDatabase.
	''' </summary>
	Private _GUID_Atlas As String = ""
	Private _ID_Atlas As Integer = 0
	Private _ID_Owner As Integer = 0
	Private _Atlas As String = ""
	Private _ExternalKey As String = ""
	Private _Bemerkung As String = ""
	Private _Zeitraum As String = ""
	Private _Herausgeber As String = ""
	Private _ISBN As String = ""
	Private _Erscheinungsjahr As String = ""
	Private _Autor As String = ""
	Private _Methodik As String = ""
	Private _RefID As Integer = 0
	Private _Flag As Boolean = False
	Private _Flag_Deleted As Boolean = False
	Private _NewID As Integer = 0
	Private _Flag_Visible As Boolean = True
	Private _GUID_Replace As String = ""
	Private _GUID_Import As String = ""
	''' <summary>
	''' Set by the setters on a real change and reset only by ClearData, a completed load or a Store
	''' whose statement affected a row; while it is False, Store returns True at once without
	''' writing.
	''' </summary>
	Private _HasChanges As Boolean
	Private _Date_Changed As Date
	Private _Date_Service_Upload As Date
	Private _Date_Service_Download As Date
	Private _Date_Create As Date
	''' <summary>
	''' Nullable so a row without a Date_Insert value can be told apart; it stays without value
	''' unless the loaded table has that column.
	''' </summary>
	Private _Date_Insert As Date?
	Private _Flag_Service As Boolean = False

#End Region

#Region " Public properties "

	Public Property Flag_Service() As Boolean
		Get
			Return _Flag_Service
		End Get
		Set(ByVal value As Boolean)
			' Both guards make the setter silent: an unchanged value or a locked flag returns
			' without raising _HasChanges or reporting anything.
			If Me.Flag_Service = value Then Exit Property
			If Not Me.CanEditFlagService Then Exit Property
			_HasChanges = True
			_Flag_Service = value
		End Set
	End Property

	Public ReadOnly Property CanEditFlagService As Boolean
		Get
			' False only when the flag is already set and the upload date's year is above 2000.
			' For example, flag True with Date_Service_Upload still at Date.MinValue (year 1)
			' stays editable, while flag True with a later upload date is locked, and the setter
			' then can no longer clear it.
			If (_Flag_Service And _Date_Service_Upload.Year > 2000) Then Return False Else Return True
		End Get
	End Property

	''' <summary>
	''' Must be set before any key is set or loaded, since nearly every member reaches the database
	''' and the user rights through it.
	''' </summary>
	Public Property Application() As clsApplication

	Public ReadOnly Property UseStatus As clsDataCounter
		Get
			' Queried anew on each read through GetUseStatus for this GUID, so Delete's two reads
			' see the use before and after references are detached.
			Return Application.NetObjects.Functions.GetUseStatus(Me.Application, clsTables.eTables.tblAtlas, Me._GUID_Atlas)
		End Get
	End Property

	Public Property ID_Owner() As Integer
		Get
			Return _ID_Owner
		End Get
		Set(ByVal value As Integer)
			If _ID_Owner = value Then Exit Property
			' Only 0, negative values or the current user's owner ID are accepted; other positive
			' IDs are ignored without notice. With UserRights.ID_Owner = 5, setting 7 keeps the
			' old value, while setting 5 or 0 takes effect.
			If value > 0 AndAlso value <> Me.Application.UserRights.ID_Owner Then Exit Property
			_HasChanges = True
			_ID_Owner = value
		End Set
	End Property

	Public ReadOnly Property HasChanges() As Boolean
		Get
			Return Me._HasChanges
		End Get
	End Property

	Public Property Methodik() As String
		Get
			Return Me._Methodik
		End Get
		Set(ByVal value As String)
			' The value must not be Nothing, since Trim is called on it. The stored text is
			' trimmed, so " Kartierung " and "Kartierung" count as equal and raise no change;
			' Autor, Erscheinungsjahr, ISBN, Herausgeber, Zeitraum, Atlas and Bemerkung behave the
			' same.
			If Me._Methodik <> value.Trim() Then
				Me._Methodik = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property ExternalKey() As String
		Get
			Return Me._ExternalKey
		End Get
		Set(ByVal value As String)
			' Cutting to 255 happens before trimming, so a 260-character key with leading blanks
			' is cut first and may end up shorter than 255 after Trim.
			If value.Length > 255 Then value = value.Substring(0, 255)
			If Me._ExternalKey <> value.Trim() Then
				Me._ExternalKey = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property Autor() As String
		Get
			Return Me._Autor
		End Get
		Set(ByVal value As String)
			If Me._Autor <> value.Trim() Then
				Me._Autor = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property Erscheinungsjahr() As String
		Get
			Return Me._Erscheinungsjahr
		End Get
		Set(ByVal value As String)
			If Me._Erscheinungsjahr <> value.Trim() Then
				Me._Erscheinungsjahr = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property ISBN() As String
		Get
			Return Me._ISBN
		End Get
		Set(ByVal value As String)
			If Me._ISBN <> value.Trim() Then
				Me._ISBN = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property Herausgeber() As String
		Get
			Return Me._Herausgeber
		End Get
		Set(ByVal value As String)
			If Me._Herausgeber <> value.Trim() Then
				Me._Herausgeber = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property Zeitraum() As String
		Get
			Return Me._Zeitraum
		End Get
		Set(ByVal value As String)
			If Me._Zeitraum <> value.Trim() Then
				Me._Zeitraum = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property Atlas() As String
		Get
			Return Me._Atlas
		End Get
		Set(ByVal value As String)
			If Me._Atlas = value.Trim() Then Exit Property
			Me._Atlas = value.Trim()
			Me._HasChanges = True
		End Set
	End Property

	Public ReadOnly Property GUID_Replace() As String
		Get
			' Returned in the standard format from FormatGUID_Std; it is set only by
			' ReadFromDatabase and by Delete with a replacement GUID, not through a setter.
			Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me._GUID_Replace)
		End Get
	End Property

	Public Property GUID_Import() As String
		Get
			Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me._GUID_Import)
		End Get
		Set(ByVal value As String)
			' The empty GUID is turned into "" so it counts as no import GUID; the raw value is
			' stored, GUID_Equal decides whether it differs, and formatting happens only on read.
			If GUID_Equal(value, System.Guid.Empty.ToString()) Then value = ""
			If Standard.Components.clsGlobalFunctions.GUID_Equal(Me._GUID_Import, value) Then Exit Property
			Me._GUID_Import = value
			Me._HasChanges = True
		End Set
	End Property

	Public Property Bemerkung() As String
		Get
			Return Me._Bemerkung
		End Get
		Set(ByVal value As String)
			If Me._Bemerkung <> value.Trim() Then
				Me._Bemerkung = value.Trim()
				Me._HasChanges = True
			End If
		End Set
	End Property

	Public Property RefID() As Integer
		Get
			Return Me._RefID
		End Get
		Set(ByVal value As Integer)
			If Me._RefID = value Then Exit Property
			Me._RefID = value
			Me._HasChanges = True
		End Set
	End Property

	Public Property Flag() As Boolean
		Get
			Return Me._Flag
		End Get
		Set(ByVal value As Boolean)
			If Me._Flag = value Then Exit Property
			Me._Flag = value
			Me._HasChanges = True
		End Set
	End Property

	Public Property Flag_Deleted() As Boolean
		Get
			Return Me._Flag_Deleted
		End Get
		Set(ByVal value As Boolean)
			If Me._Flag_Deleted = value Then Exit Property
			Me._Flag_Deleted = value
			Me._HasChanges = True
		End Set
	End Property

	Public Property NewID() As Integer
		Get
			Return Me._NewID
		End Get
		Set(ByVal value As Integer)
			If Me._NewID = value Then Exit Property
			Me._NewID = value
			Me._HasChanges = True
		End Set
	End Property

	Public Property Flag_Visible() As Boolean
		Get
			Return Me._Flag_Visible
		End Get
		Set(ByVal value As Boolean)
			If Me._Flag_Visible = value Then Exit Property
			Me._Flag_Visible = value
			Me._HasChanges = True
		End Set
	End Property

	Public Property GUID_Atlas() As String
		Get
			Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me._GUID_Atlas)
		End Get
		Set(ByVal value As String)
			' Setting the GUID formats it, zeroes the ID and reloads, and the reload runs
			' ClearData first, so unsaved edits are lost. An unknown GUID leaves the fields
			' cleared but the GUID kept, so later edits followed by Store insert a new row under
			' that GUID.
			Me._GUID_Atlas = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value)
			Me._ID_Atlas = 0
			Me.ReadFromDatabase()
		End Set
	End Property

	Public Property ID_Atlas() As Integer
		Get
			Return Me._ID_Atlas
		End Get
		Set(ByVal value As Integer)
			' Same reload, keyed by ID: the GUID is blanked and taken back from the row. An ID
			' with no row leaves the ID set and the GUID "", so a later Store creates a fresh GUID
			' and inserts with a new DMax-based ID.
			Me._ID_Atlas = value
			Me._GUID_Atlas = ""
			Me.ReadFromDatabase()
		End Set
	End Property

	Public ReadOnly Property Date_Changed As Date
		Get
			Return Me._Date_Changed
		End Get
	End Property


	''' <summary>
	''' Stays Date.MinValue when nothing was uploaded, which CanEditFlagService reads as no upload.
	''' </summary>
	Public ReadOnly Property Date_Service_Upload As Date
		Get
			Return Me._Date_Service_Upload
		End Get
	End Property

	Public ReadOnly Property Date_Service_Download As Date
		Get
			Return Me._Date_Service_Download
		End Get
	End Property

	Public ReadOnly Property Date_Create As Date
		Get
			Return Me._Date_Create
		End Get
	End Property

	Public ReadOnly Property Date_Insert As Date
		Get
			' Requires a loaded row that had a Date_Insert value; with no value, reading
			' Nullable.Value throws InvalidOperationException.
			Return Me._Date_Insert.Value
		End Get
	End Property

#End Region

#Region " Constructor/Destructor "

	''' <summary>
	''' Starts a blank atlas with no key; Store assigns a new GUID once a setter has raised
	''' _HasChanges.
	''' </summary>
	Public Sub New(Application As clsApplication)
		Me.Application = Application
		Me.ClearData()
	End Sub

	''' <summary>
	''' Loads at once; the formatted GUID is kept even when no row matches.
	''' </summary>
	Public Sub New(Application As clsApplication, ByVal GUID_Atlas As String)
		Me.Application = Application
		Me._GUID_Atlas = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Atlas)
		Me._ID_Atlas = 0
		Me.ReadFromDatabase()
	End Sub

	Public Sub New(Application As clsApplication, ByVal ID_Atlas As Integer)
		Me.Application = Application
		Me._ID_Atlas = ID_Atlas
		Me._GUID_Atlas = ""
		Me.ReadFromDatabase()
	End Sub

	''' <summary>
	''' Looks up an existing atlas by its trimmed name before creating one; on Oracle and PostgreSQL
	''' both sides are upper-cased so the match ignores case.
	''' </summary>
	Public Sub New(Application As clsApplication, ByVal Atlas As String, ByVal Bemerkung As String)
		Me.Application = Application
		Me.ClearData()
		Me._GUID_Atlas = ""
		Select Case Me.Application.Database.DBMS
			Case eDBMS.eOracle, eDBMS.ePostGreSQL
				Me._ID_Atlas = Standard.Components.clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "RTRIM(LTRIM(UPPER(Atlas))) LIKE UPPER(" & Standard.Components.clsGlobalFunctions.FormatValue(Atlas, True, True, "", Me.Application.Database.DBMS, False, False, False) & ")", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), 0)
			Case Else
				Me._ID_Atlas = Standard.Components.clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "RTRIM(LTRIM(Atlas)) LIKE " & Standard.Components.clsGlobalFunctions.FormatValue(Atlas, True, True, "", Me.Application.Database.DBMS, False, False, False), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), 0)
		End Select
		' With no match, the setters fill name and remark and raise _HasChanges, so Store inserts
		' a new row; with a match that row is loaded and the Bemerkung argument is not used.
		If Me._ID_Atlas = 0 Then
			Me.Atlas = Atlas.Trim()
			Me.Bemerkung = Bemerkung.Trim()
		Else
			Me.ReadFromDatabase()
		End If
	End Sub

#End Region

#Region " Private methods "

	''' <summary>
	''' Fills the fields from the row for the current key: clear, resolve the GUID to an ID, then
	''' read the row by ID, so the row's own GUID replaces the one given.
	''' </summary>
	Private Sub ReadFromDatabase()

		Me.ClearData()

		' Without a connection or without any key the object stays cleared; ClearData has already
		' run, so earlier edits are gone either way.
		If Me.Application.Database.OLEDBConnection Is Nothing Then Exit Sub
		If Me._GUID_Atlas = "" And Me._ID_Atlas = 0 Then Exit Sub

		Dim _Kontakt As Integer

		' A GUID lookup that finds a row overrides any ID; one that finds none falls back to an ID
		' only if one was set, which the GUID setter and constructor prevent by zeroing it.
		If Me._GUID_Atlas <> "" Then
			_Kontakt = Standard.Components.clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "GUID_Atlas=" & FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), 0)
			If _Kontakt = 0 And Me._ID_Atlas = 0 Then
				Me.ClearData()
				Exit Sub
			End If
			If _Kontakt > 0 Then
				Me._ID_Atlas = _Kontakt
			End If
		End If

		' Only Rows(0) of the result is read; a missing result or an empty table leaves the object
		' cleared.
		Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT * FROM tblAtlas WHERE ID_Atlas=" & Me._ID_Atlas, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
		If ds Is Nothing Then Me.ClearData() : Exit Sub
		If ds.Tables(0).Rows.Count = 0 Then Me.ClearData() : Exit Sub

		With ds.Tables(0).Rows(0)
			Me._GUID_Atlas = Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(.Item("GUID_Atlas").ToString, ""))
			Me._GUID_Replace = Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(.Item("GUID_Replace").ToString, ""))
			Me._GUID_Import = Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(.Item("GUID_Import").ToString, ""))
			Me._ID_Atlas = NZ(.Item("ID_Atlas"), 0)
			Me._ID_Owner = NZ(.Item("ID_Owner"), 0)
			Me._Atlas = NZ(.Item("Atlas"), "")
			Me._ExternalKey = NZ(.Item("ExternalKey"), "")
			Me._Zeitraum = NZ(.Item("Zeitraum"), "")
			Me._Herausgeber = NZ(.Item("Herausgeber"), "")
			Me._ISBN = NZ(.Item("ISBN"), "")
			Me._Erscheinungsjahr = NZ(.Item("Erscheinungsjahr"), "")
			Me._Autor = NZ(.Item("Autor"), "")
			Me._Methodik = NZ(.Item("Methodik"), "")
			' Only the remark passes through RemoveInvalidChars; the other text columns are taken
			' as stored.
			Me._Bemerkung = Standard.Components.clsGlobalFunctions.RemoveInvalidChars(NZ(.Item("Bemerkung"), ""))
			Me._Flag = NZ(.Item("Flag"), False)
			Me._Flag_Deleted = NZ(.Item("Flag_Deleted"), False)
			Me._Flag_Visible = NZ(.Item("Flag_Visible"), True)
			Me._NewID = NZ(.Item("NewID"), 0)
			Me._RefID = NZ(.Item("RefID"), 0)
			' A null column gives Date.MinValue here, which the next lines test for.
			Me._Date_Create = NZ(ds.Tables(0).Rows(0).Item("Date_Create"), Nothing)
			' Missing create and change dates are shown as now, while missing service dates stay
			' Date.MinValue.
			If Me._Date_Create = Date.MinValue Then Me._Date_Create = Now
			' A table without a Date_Insert column leaves _Date_Insert without value, so the
			' Date_Insert property throws on read.
			If ds.Tables(0).Columns.Contains("Date_Insert") Then Me._Date_Insert = Standard.Components.clsGlobalFunctions.DBValueToNullableDate(ds.Tables(0).Rows(0).Item("Date_Insert"), False)
			Me._Date_Changed = NZ(ds.Tables(0).Rows(0).Item("Date_Changed"), Nothing)
			If Me._Date_Changed = Date.MinValue Then Me._Date_Changed = Now
			Me._Date_Service_Upload = NZ(ds.Tables(0).Rows(0).Item("Date_Service_Upload"), Nothing)
			If Me._Date_Service_Upload.ToString() = "01.01.0001 00:00:00" Then Me._Date_Service_Upload = Date.MinValue
			Me._Date_Service_Download = NZ(ds.Tables(0).Rows(0).Item("Date_Service_Download"), Nothing)
			If Me._Date_Service_Download.ToString() = "01.01.0001 00:00:00" Then Me._Date_Service_Download = Date.MinValue
			' The default 0 becomes False for a null column.
			Me._Flag_Service = NZ(ds.Tables(0).Rows(0).Item("Flag_Service"), 0)
			' A fresh load counts as unchanged, so a Store right after it writes nothing.
			Me._HasChanges = False
		End With

	End Sub


#End Region

#Region " Public methods "

	''' <summary>
	''' CanStore empties this list at its start and Store empties it when there is no connection,
	''' but Store's owner check and its other early returns leave it as it was.
	''' </summary>
	Private _LastCanStoreErrors As New List(Of String)
	Public ReadOnly Property LastCanStoreErrors As List(Of String)
		Get
			Return _LastCanStoreErrors
		End Get
	End Property

	Public ReadOnly Property HasLockedChilds As Boolean
		Get
			' True when any active lock (ID_Locktype above 0, not flagged deleted) exists on a
			' data record that points at this atlas; tblTrash is queried only when tblDaten yields
			' none.
			If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Atlas=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True) & ")", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then Return True
			If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Atlas=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True) & ")", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then Return True
			Return False
		End Get
	End Property

	Public Function CanDelete(ByRef CanDeleteText As String) As Boolean

		' An ID_Owner of 0 means no owner, so any user passes; a positive ID other than the user's
		' refuses. CanDeleteText is written only on a refusal, so callers should preset it.
		If Me.ID_Owner > 0 And Me.ID_Owner <> Me.Application.UserRights.ID_Owner Then
			CanDeleteText = "Dieser Atlas ist ein offizieller Atlas. Sie besitzen keine Rechte zum Löschen dieses offiziellen Atlases."
			Return False
		End If

		If Me.HasLockedChilds Then
			CanDeleteText = "Abhängige Elemente besitzen einen Änderungsschutz."
			Return False
		End If

		Return True

	End Function

	Public Function CanEdit(ByRef CanEditText As String, Optional ExcludeCheckIDOwner As Boolean = False) As Boolean

		' With ExcludeCheckIDOwner set this always returns True and leaves CanEditText as passed.
		If Not ExcludeCheckIDOwner Then
			If Me.ID_Owner > 0 And Me.ID_Owner <> Me.Application.UserRights.ID_Owner Then
				CanEditText = "Dieser Atlas ist ein offizieller Atlas. Sie besitzen keine Rechte zum Bearbeiten dieses offiziellen Atlases."
				Return False
			End If
		End If

		Return True

	End Function

	Public Function CanStore(Optional ExcludeCheckIDOwner As Boolean = False) As Boolean

		' Each check runs only while b is still True, so LastCanStoreErrors ends with at most one
		' message.
		Dim b As Boolean = True

		Me.LastCanStoreErrors.Clear()

		Dim CanDeleteText As String = ""

		If Not Me.CanEdit(CanDeleteText, ExcludeCheckIDOwner) Then b = False : Me.LastCanStoreErrors.Add(CanDeleteText)
		' Only a name that is blank after trimming fails here.
		If b = True Then If Me._Atlas.Trim = "" Then b = False : Me.LastCanStoreErrors.Add("Es wurde kein Atlasname angegeben.")
		If b = True Then
			' No row with this GUID yet means a new atlas, and any non-deleted row with the same
			' trimmed name blocks it; Oracle and PostgreSQL compare upper-cased.
			If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "GUID_Atlas=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) = 0 Then
				Select Case Me.Application.Database.DBMS
					Case eDBMS.eOracle, eDBMS.ePostGreSQL
						If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "RTRIM(LTRIM(UPPER(Atlas)))=UPPER(" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Atlas.Trim, True, True, "", Me.Application.Database.DBMS, False, False, False) & ") AND NOT Flag_Deleted=1", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then b = False : Me.LastCanStoreErrors.Add("Der angegebene Atlasname ist bereits vorhanden.")
					Case Else
						If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "RTRIM(LTRIM(Atlas))=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Atlas.Trim, True, True, "", Me.Application.Database.DBMS, False, False, False) & " AND NOT Flag_Deleted=1", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then b = False : Me.LastCanStoreErrors.Add("Der angegebene Atlasname ist bereits vorhanden.")
				End Select
			Else
				' CanDeleteText is reused for the name stored under this GUID. The duplicate
				' search runs only if the name changed, compared case-insensitively: renaming
				' "Flora" to "flora" skips it, while renaming it to "Fauna" when another
				' non-deleted "Fauna" exists fails.
				CanDeleteText = Standard.Components.clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "Atlas", "tblAtlas", "GUID_Atlas=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), "").ToString.Trim
				If CanDeleteText.Trim.ToLower <> Me._Atlas.Trim.ToLower Then
					Select Case Me.Application.Database.DBMS
						Case eDBMS.eOracle, eDBMS.ePostGreSQL
							If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "RTRIM(LTRIM(UPPER(Atlas)))=UPPER(" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Atlas.Trim, True, True, "", Me.Application.Database.DBMS, False, False, False) & ") AND NOT Flag_Deleted=1", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then b = False : Me.LastCanStoreErrors.Add("Der angegebene Atlasname ist bereits vorhanden.")
						Case Else
							If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "RTRIM(LTRIM(Atlas))=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Atlas.Trim, True, True, "", Me.Application.Database.DBMS, False, False, False) & " AND NOT Flag_Deleted=1", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then b = False : Me.LastCanStoreErrors.Add("Der angegebene Atlasname ist bereits vorhanden.")
					End Select
				End If
			End If
		End If

		Return b

	End Function

	Public Function Store(Optional ExcludeCheckIDOwner As Boolean = False) As Boolean

		Dim SQL As New System.Text.StringBuilder
		' These locals shadow the fields of the same name; _Date_Changed here is the formatted SQL
		' date text, not the Date field.
		Dim _Date_Changed, _Bemerkung As String

		If Me.Application.Database.OLEDBConnection Is Nothing Then
			Me.LastCanStoreErrors.Clear()
			Return False
		End If

		If Not ExcludeCheckIDOwner Then
			' A refusal here returns False without adding to LastCanStoreErrors.
			If Me.ID_Owner > 0 And Me.ID_Owner <> Me.Application.UserRights.ID_Owner Then
				Return False
			End If
		End If

		' An unchanged object reports success without touching the database, even one that was
		' never stored.
		If Not Me._HasChanges Then Return True
		' The GUID is created before CanStore, so CanStore's GUID lookup finds no row and applies
		' the new-atlas name check.
		If Me._GUID_Atlas = "" Then Me._GUID_Atlas = FormatGUID_Std(System.Guid.NewGuid.ToString)

		' Validation blocks storing only when the atlas is not flagged deleted, so a deletion is
		' written even if the name is empty or duplicated.
		If Not Me.CanStore(ExcludeCheckIDOwner) And Not Me._Flag_Deleted Then Return False

		' One timestamp is used: an insert writes it to Date_Create, Date_Insert and Date_Changed,
		' an update to Date_Changed only. The in-memory date fields keep their old values until
		' the next load.
		_Date_Changed = Standard.Components.clsGlobalFunctions.FormatDate(Now, Me.Application.Database.OLEDBConnection, False)
		_Bemerkung = Me._Bemerkung.Trim

		Select Case Me.Application.Database.DBMS
			Case eDBMS.eOracle
				' On Oracle a remark longer than 4000 characters is registered with
				' OracleUpdateCLOB_Add in full and cut to 4000 for the statement; e.g. 5000
				' characters put the first 4000 inline and queue all 5000. DoWork runs before
				' queuing and again after a successful statement, while a failed one calls
				' OracleUpdateCLOB_Clear.
				Me.Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Me.Application.Database.OLEDBConnection, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction)
				If _Bemerkung.Length > 4000 Then
					Me.Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblAtlas", "Bemerkung", _Bemerkung, "GUID_Atlas=" & FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True))
					_Bemerkung = _Bemerkung.Substring(0, 4000)
				End If
		End Select

		' Insert or update is chosen by whether a row with this GUID already exists.
		If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "GUID_Atlas=" & FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) = 0 Then

			' The new ID is the current highest ID_Atlas plus one and replaces any ID the object
			' held.
			Me._ID_Atlas = Me.Application.NetObjects.Access.DMax(Me.Application.Database.OLEDBConnection, "ID_Atlas", "tblAtlas", "", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) + 1

			SQL.Append("INSERT INTO tblAtlas (")
			SQL.Append("GUID_Atlas,GUID_Replace,GUID_Import,ID_Atlas,Atlas,Bemerkung,RefID,ID_Owner,Flag,")
			SQL.Append("Flag_Deleted,NewID,Flag_Visible,")
			SQL.Append("Zeitraum,Herausgeber,ISBN,")
			SQL.Append("Erscheinungsjahr,Methodik,Autor,ExternalKey,")
			SQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
			SQL.Append(") VALUES (")
			SQL.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True) & "," & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Replace, Me.Application.Database.OLEDBConnection, ",", True) & "," & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Import, Me.Application.Database.OLEDBConnection, ",", True) & "," & Me._ID_Atlas & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._Atlas, True, True, "", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(_Bemerkung, True, True, "", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._RefID, False, True, "0", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._ID_Owner, False, True, "0", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag, Me.Application.Database.OLEDBConnection) & ",")
			SQL.Append(Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag_Deleted, Me.Application.Database.OLEDBConnection) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._NewID, False, True, "0", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag_Visible, Me.Application.Database.OLEDBConnection) & ",")
			SQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(Me._Zeitraum, True, True, "", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._Herausgeber, True, True, "", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._ISBN, True, True, "", eDBMS.eAccess, False, False, False) & ",")
			SQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(Me._Erscheinungsjahr, True, True, "", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._Methodik, True, True, "", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._Autor, True, True, "", eDBMS.eAccess, False, False, False) & "," & Standard.Components.clsGlobalFunctions.FormatValue(Me._ExternalKey, True, True, "", eDBMS.eAccess, False, False, False) & ",")
			SQL.Append(Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag_Service, Me.Application.Database.OLEDBConnection) & "," & _Date_Changed & "," & _Date_Changed & "," & _Date_Changed)
			SQL.Append(")")

			Me.Application.NetObjects.Query.InitQuery(SQL.ToString)

		Else

			' The update is keyed by GUID and also writes ID_Atlas; Date_Create and Date_Insert
			' keep their stored values.
			SQL.Append("UPDATE tblAtlas SET ")
			SQL.Append("GUID_Replace=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Replace, Me.Application.Database.OLEDBConnection, ",", True) & ",GUID_Import=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Import, Me.Application.Database.OLEDBConnection, ",", True) & ",ID_Atlas=" & Me._ID_Atlas & ",Atlas=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Atlas, True, True, "", eDBMS.eAccess, False, False, False) & ",")
			SQL.Append("Bemerkung=" & Standard.Components.clsGlobalFunctions.FormatValue(_Bemerkung, True, True, "", eDBMS.eAccess, False, False, False) & ",RefID=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._RefID, False, True, "0", eDBMS.eAccess, False, False, False) & ",ID_Owner=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._ID_Owner, False, True, "0", eDBMS.eAccess, False, False, False) & ",Flag=" & Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag, Me.Application.Database.OLEDBConnection) & ",")
			SQL.Append("Flag_Deleted=" & Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag_Deleted, Me.Application.Database.OLEDBConnection) & ",NewID=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._NewID, False, True, "0", eDBMS.eAccess, False, False, False) & ",Flag_Visible=" & Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag_Visible, Me.Application.Database.OLEDBConnection) & ",")
			SQL.Append("Zeitraum=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Zeitraum, True, True, "", eDBMS.eAccess, False, False, False) & ",Herausgeber=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Herausgeber, True, True, "", eDBMS.eAccess, False, False, False) & ",ISBN=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._ISBN, True, True, "", eDBMS.eAccess, False, False, False) & ",")
			SQL.Append("Erscheinungsjahr=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Erscheinungsjahr, True, True, "", eDBMS.eAccess, False, False, False) & ",Methodik=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Methodik, True, True, "", eDBMS.eAccess, False, False, False) & ",Autor=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._Autor, True, True, "", eDBMS.eAccess, False, False, False) & ",ExternalKey=" & Standard.Components.clsGlobalFunctions.FormatValue(Me._ExternalKey, True, True, "", eDBMS.eAccess, False, False, False) & ",")
			SQL.Append("Flag_Service=" & Standard.Components.clsGlobalFunctions.FormatBoolean(Me._Flag_Service, Me.Application.Database.OLEDBConnection) & ",Date_Changed=" & _Date_Changed)
			SQL.Append(" WHERE GUID_Atlas=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me._GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True))

			Me.Application.NetObjects.Query.InitQuery(SQL.ToString)

		End If

		' Success means at least one affected row; only then is the change flag reset and the
		' atlas combo box data refreshed, and the result is set through the function name.
		If Me.Application.NetObjects.Query.ExecuteNonQuery > 0 Then
			Me._HasChanges = False

			Select Case Me.Application.Database.DBMS
				Case eDBMS.eOracle
					Me.Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Me.Application.Database.OLEDBConnection, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction)
			End Select

			Me.Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Atlas)
			Store = True
		Else
			Select Case Me.Application.Database.DBMS
				Case eDBMS.eOracle
					Me.Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
			End Select
			Return False
		End If

	End Function

	''' <summary>
	''' Resets every data field to its default but keeps _GUID_Atlas, _ID_Atlas, Application and
	''' LastCanStoreErrors; the Date fields become Date.MinValue and _Date_Insert loses its value.
	''' </summary>
	Private Sub ClearData()

		Me._Atlas = ""
		Me._ExternalKey = ""
		Me._Bemerkung = ""
		Me._RefID = 0
		Me._ID_Owner = 0
		Me._Flag_Deleted = False
		Me._NewID = 0
		Me._Flag_Visible = True
		Me._Flag = False
		Me._Zeitraum = ""
		Me._Herausgeber = ""
		Me._ISBN = ""
		Me._Methodik = ""
		Me._Erscheinungsjahr = ""
		Me._Autor = ""
		Me._Date_Changed = Nothing
		Me._Date_Create = Nothing
		Me._Date_Insert = Nothing
		Me._Date_Service_Download = Nothing
		Me._Date_Service_Upload = Nothing
		Me._Flag_Service = False
		Me._GUID_Replace = ""
		Me._GUID_Import = ""
		Me._HasChanges = False

	End Sub

	''' <summary>
	''' Without GUID_Replace and without Force, any use of the atlas blocks deletion; Force drops
	''' the references instead, and a GUID_Replace moves them to another atlas through
	''' ReplaceGUIDAtlas.
	''' </summary>
	Public Function Delete(ByVal GUID_Replace As String, ByVal Force As Boolean) As Boolean

		Dim CanDeleteText As String = ""

		If Not Me.CanDelete(CanDeleteText) Then
			Return False
		End If

		If GUID_Empty(GUID_Replace) AndAlso Not Force Then
			If Me.UseStatus.Sum > 0 Then
				Return False
			End If
		End If

		' With no replacement, records in tblDaten and tblTrash lose their atlas reference and get
		' a new Date_Changed.
		If GUID_Empty(GUID_Replace) Then
			Me.Application.NetObjects.Access.Execute(Me.Application.Database.OLEDBConnection, "UPDATE tblDaten SET GUID_Atlas=NULL, Date_Changed=" & FormatDate(Now, Me.Application.Database.OLEDBConnection, False) & " WHERE GUID_Atlas=" & FormatGUID(GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True)
			Me.Application.NetObjects.Access.Execute(Me.Application.Database.OLEDBConnection, "UPDATE tblTrash SET GUID_Atlas=NULL, Date_Changed=" & FormatDate(Now, Me.Application.Database.OLEDBConnection, False) & " WHERE GUID_Atlas=" & FormatGUID(GUID_Atlas, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True)
		Else
			Me.Application.NetObjects.Functions.ReplaceGUIDAtlas(Me.Application, Me._GUID_Atlas, GUID_Replace)
			Me._GUID_Replace = FormatGUID_Std(GUID_Replace)
		End If

		' UseStatus is read again after the references were handled; only when nothing uses the
		' atlas is it marked deleted and hidden, through the setters so _HasChanges is raised.
		If Me.UseStatus.Sum = 0 Then
			Me.Flag_Deleted = True
			Me.Flag_Visible = False
		End If

		' Store runs with the owner check, and when Flag_Deleted was set above, CanStore failures
		' do not stop it.
		Return Me.Store(False)

	End Function

#End Region

End Class
