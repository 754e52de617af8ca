' Loads one tblHerkunft row into private fields, tracks edits, validates them and writes them
' back. _App supplies the connection, transaction, timeout, DBMS kind, user rights and shared
' helpers for every query. Setting GUID_Herkunft or ID_Herkunft, or using a loading constructor,
' calls ReadFromDatabase, which first clears all content fields, so unsaved edits are discarded.
' Property setters raise _HasChanges only when a value really changes. Store skips unchanged
' objects, runs CanStore (which calls CanEdit and the lock query) and then sends either an INSERT
' or an UPDATE keyed by GUID. Delete first checks CanDelete and usage, then clears or replaces
' references in tblDaten and tblTrash, flags the row and ends with Store.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsHerkunft
    ''' <summary>
    ''' Needed by nearly every member, including the lock checks, setters that compare against
    ''' UserRights and all queries, so it must be set before any of them is used.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' An empty GUID together with _ID_Herkunft = 0 means nothing is loaded. Store generates a GUID
    ''' when this is still empty at write time.
    ''' </summary>
    Private _GUID_Herkunft As String = ""
    Private _ID_Herkunft As Integer = 0
    Private _ID_Owner As Integer = 0
    Private _Herkunft As String = ""
    Private _ExternalKey As String = ""
    Private _Bemerkung As String = ""

    Private _RefID As Integer = 0
    Private _Flag_Deleted As Boolean = False
    Private _Flag_OnlineAuskunft As Boolean = False
    Private _NewID As Integer = 0
    Private _Flag_Visible As Boolean = True
    Private _Erfassungstyp As String = ""
    Private _GUID_Ort As String = ""
    Private _Artengruppe As String = ""
    Private _Erfassungsmethodik As String = ""
    Private _Erfassungszeitraum As String = ""
    Private _Anzahl As Integer = 0
    Private _Kontakt As String = ""
    Private _Vollstaendigkeit As String = ""

    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    ''' <summary>
    ''' Nullable so that a missing or NULL Date_Insert stays distinct from a real date; ClearData
    ''' resets it to Nothing.
    ''' </summary>
    Private _Date_Insert As Date?

    Private _Flag_Service As Boolean = False
    Private _GUID_Replace As String = ""
    Private _GUID_Import As String = ""

    Private _Kuerzel As String = ""

    ''' <summary>
    ''' Cleared by ClearData, by a completed load and by a Store that affects rows. While it is
    ''' False, Store returns True without touching the database.
    ''' </summary>
    Private _HasChanges As Boolean

#Region "Properties"

    Public Property Application As clsApplication
        Set(ByVal value As clsApplication)
            _App = value
        End Set
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Looks for active locks (ID_Locktype &gt; 0, not flagged deleted) on tblDaten rows that
    ''' reference this GUID, and then on tblTrash rows. The second query runs only when the first
    ''' finds none. Only CanDelete uses this.
    ''' </summary>
    Public ReadOnly Property HasLockedChilds As Boolean
        Get
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                Return True
            ElseIf _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read. Delete reads it before and after rewriting references, so the
    ''' second read sees those updates.
    ''' </summary>
    Public ReadOnly Property UseStatus As clsDataCounter
        Get
            Return Application.NetObjects.Functions.GetUseStatus(Application, clsTables.eTables.tblHerkunft, _GUID_Herkunft)
        End Get
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public ReadOnly Property Date_Changed As Date
        Get
            Return _Date_Changed
        End Get
    End Property

    Public ReadOnly Property Date_Service_Upload As Date
        Get
            Return _Date_Service_Upload
        End Get
    End Property

    Public ReadOnly Property Date_Service_Download As Date
        Get
            Return _Date_Service_Download
        End Get
    End Property

    Public ReadOnly Property Date_Create As Date
        Get
            Return _Date_Create
        End Get
    End Property

    ''' <summary>
    ''' Reading this while _Date_Insert is Nothing gives Date's default value.
    ''' </summary>
    Public ReadOnly Property Date_Insert As Date
        Get
            Return _Date_Insert.GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Read-only from outside; only Delete sets the backing field, when a replacement GUID is
    ''' given.
    ''' </summary>
    Public ReadOnly Property GUID_Replace As String
        Get
            Return FormatGUID_Std(_GUID_Replace)
        End Get
    End Property

    Public Property Flag_OnlineAuskunft As Boolean
        Set(value As Boolean)
            ' Same pattern as the other setters: an unchanged value leaves _HasChanges alone, so
            ' assigning a form's current values does not by itself make Store write.
            If _Flag_OnlineAuskunft <> value Then
                _HasChanges = True
                _Flag_OnlineAuskunft = value
            End If
        End Set
        Get
            Return _Flag_OnlineAuskunft
        End Get
    End Property

    Public Property ID_Owner() As Integer
        Set(ByVal Value As Integer)
            If _ID_Owner = Value Then Exit Property

            ' A positive owner that differs from the current user's owner ID is silently ignored,
            ' while zero or negative values are always accepted. Example: with UserRights.ID_Owner
            ' = 5, setting 7 is dropped, while 5 or 0 are stored.
            If Value > 0 And Value <> _App.UserRights.ID_Owner Then Exit Property

            _HasChanges = True
            _ID_Owner = Value
        End Set
        Get
            ID_Owner = _ID_Owner
        End Get
    End Property

    ' BolLean ! Kann nicht FALSE gesetzt werden wenn Date_Service_Upload bereits größer als der 31.12.2000
    '
    Public Property Flag_Service() As Boolean
        Set(ByVal Value As Boolean)
            If Flag_Service = Value Then Exit Property
            ' CanEditFlagService only refuses when the flag is already True, so a change from
            ' False to True always passes this check.
            If Not CanEditFlagService Then Exit Property

            _HasChanges = True
            _Flag_Service = Value
        End Set
        Get
            Flag_Service = _Flag_Service
        End Get
    End Property

    Public ReadOnly Property IsLocked As Boolean
        Get
            Dim Locks As Integer = 0
            ' Only locks whose GUID_Item is this record's own GUID count here; locks on dependent
            ' rows are covered by HasLockedChilds. Each read queries the database, and CanEdit and
            ' CanDelete both read it.
            Locks += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            If Locks > 0 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property CanEditFlagService() As Boolean
        Get
            If _Flag_Service Then
                ' ReadFromDatabase stores a NULL upload date as Date.MinValue (year 1), so this
                ' only blocks after a real upload date has been loaded. Example: flag True with no
                ' upload → True; flag True with an upload in 2015 → False.
                If _Date_Service_Upload.Year > 2000 Then Return False
            End If

            Return True
        End Get
    End Property

    Public Property ExternalKey() As String
        Set(value As String)
            ' Truncation happens before trimming, so surrounding spaces count toward the 255
            ' limit. Example: 3 leading spaces plus 255 letters are cut to 255 characters, then
            ' trimmed to 252. Callers must pass a non-Nothing string, because .Length and .Trim
            ' are called on it.
            If value.Length > 255 Then value = value.Substring(0, 255)

            If _ExternalKey <> value.Trim Then
                _ExternalKey = value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Return _ExternalKey
        End Get
    End Property

    Public Property Herkunft() As String
        Set(ByVal Value As String)
            ' The name is cut at 255 characters here; CanStore later checks it for emptiness and
            ' duplicates.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)

            If _Herkunft <> Value.Trim Then
                _Herkunft = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Herkunft = _Herkunft
        End Get
    End Property

    Public Property Kuerzel() As String
        Set(ByVal Value As String)
			' Same truncate-then-trim rule as ExternalKey, but with a limit of 10 characters.
			If Value.Length > 10 Then Value = Value.Substring(0, 10)

			If _Kuerzel <> Value.Trim Then
                _Kuerzel = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Return _Kuerzel
        End Get
    End Property

    Public Property Bemerkung() As String
        Set(ByVal Value As String)
            ' No length limit is applied. On Oracle, Store sends text beyond 4000 characters
            ' through the CLOB queue.
            If _Bemerkung <> Value.Trim Then
                _Bemerkung = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Bemerkung = _Bemerkung
        End Get
    End Property

    ' - wird ein Datensatz gelöscht, so wird in RefID der Wert der ID_Redundanzobjekt des blockierenden Objekts abgelegt
    ' - RefID wird IMMER dann gesetzt, wenn im Rahmen von Auswertungen und Exporten ermittelt wurde, dass die Referenzierung des
    '   Stammdatensatzes auf ein anderes zu exportierendes Objekt verweist
    '
    Public Property RefID() As Integer
        Set(ByVal Value As Integer)
            ' Any value is accepted, including 0, and every change marks the object as changed.
            If _RefID = Value Then Exit Property

            _RefID = Value
            _HasChanges = True
        End Set
        Get
            RefID = _RefID
        End Get
    End Property

    ' wird im ServiceDataTransfer gesetzt und zurückgesetzt
    '
    Public Property Flag_Deleted() As Boolean
        Set(ByVal Value As Boolean)
            If _Flag_Deleted = Value Then Exit Property

            _Flag_Deleted = Value
            _HasChanges = True
        End Set
        Get
            Flag_Deleted = _Flag_Deleted
        End Get
    End Property

    ' Damit eine Herkunft als ersetzt gilt, muss Flag_Deleted = True und NEWID <> 0 sein.
    Public Property NewID() As Integer
        Set(ByVal Value As Integer)
            ' Together with Flag_Deleted this expresses replacement, as the comment above says;
            ' the setter itself does not enforce that pairing.
            If _NewID = Value Then Exit Property

            _NewID = Value
            _HasChanges = True
        End Set
        Get
            NewID = _NewID
        End Get
    End Property
	Public Property Flag_Visible() As Boolean
		Set(ByVal Value As Boolean)
			If _Flag_Visible = Value Then Exit Property

			_Flag_Visible = Value
			_HasChanges = True
		End Set
		Get
			Flag_Visible = _Flag_Visible
		End Get
	End Property
    Public Property Erfassungstyp() As String
        Set(ByVal Value As String)
            If Value.Length > 255 Then Value = Value.Substring(0, 255)

            If _Erfassungstyp <> Value.Trim Then
                _Erfassungstyp = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Erfassungstyp = _Erfassungstyp
        End Get
    End Property
    Public Property GUID_Ort() As String
        Set(ByVal Value As String)
            ' Compares through GUID_Equal against the normalized getter value rather than by plain
            ' string equality, and stores the FormatGUID_Std form. Two spellings that GUID_Equal
            ' treats as equal therefore do not mark a change.
            If Not GUID_Equal(GUID_Ort, Value.Trim) Then
                _GUID_Ort = FormatGUID_Std(Value.Trim)
                _HasChanges = True
            End If
        End Set
        Get
            GUID_Ort = FormatGUID_Std(_GUID_Ort)
        End Get
    End Property
	''' <summary>
	''' Referenz auf die GUID_Herkunft tblHerkunft.GUID_Herkunft.
	''' </summary>
	Public Property GUID_Import As String
		Get
			Return FormatGUID_Std(_GUID_Import)
		End Get
		Set(ByVal value As String)
			' A value equal to System.Guid.Empty is stored as an empty string, so both mean "no
			' import reference".
			If GUID_Equal(value, System.Guid.Empty.ToString) Then value = ""

			If GUID_Equal(_GUID_Import, value) Then Exit Property

			' Stored as passed in; the getter applies FormatGUID_Std when the value is read.
			_GUID_Import = value
			_HasChanges = True
		End Set
	End Property
	Public Property Artengruppe() As String
        Set(ByVal Value As String)
            ' No length limit is applied. On Oracle, Store moves more than 4000 characters into a
            ' CLOB update.
            If _Artengruppe <> Value.Trim Then
                _Artengruppe = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Artengruppe = _Artengruppe
        End Get
    End Property
    Public Property Erfassungsmethodik() As String
        Set(ByVal Value As String)
            ' Truncate-then-trim at 255 characters, as with ExternalKey.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)

            If _Erfassungsmethodik <> Value.Trim Then
                _Erfassungsmethodik = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Erfassungsmethodik = _Erfassungsmethodik
        End Get
    End Property
    Public Property Erfassungszeitraum() As String
        Set(ByVal Value As String)
            ' No length limit is applied. On Oracle, Store handles more than 4000 characters
            ' through the CLOB queue.
            If _Erfassungszeitraum <> Value.Trim Then
                _Erfassungszeitraum = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Erfassungszeitraum = _Erfassungszeitraum
        End Get
    End Property
    Public Property Anzahl() As Integer
        Set(ByVal Value As Integer)
            ' Not range-checked; negative counts are stored as given.
            If _Anzahl = Value Then Exit Property

            _Anzahl = Value
            _HasChanges = True
        End Set
        Get
            Anzahl = _Anzahl
        End Get
    End Property
    Public Property Kontakt() As String
        Set(ByVal Value As String)
            ' No length limit is applied; on Oracle, Store handles more than 4000 characters
            ' through the CLOB queue.
            If _Kontakt <> Value.Trim Then
                _Kontakt = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Kontakt = _Kontakt
        End Get
    End Property
    Public Property Vollstaendigkeit() As String
        Set(ByVal Value As String)
            ' Truncate-then-trim at 255 characters, as with ExternalKey.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)

            If _Vollstaendigkeit <> Value.Trim Then
                _Vollstaendigkeit = Value.Trim
                _HasChanges = True
            End If
        End Set
        Get
            Vollstaendigkeit = _Vollstaendigkeit
        End Get
    End Property
    Public Property GUID_Herkunft As String
        Get
            Return FormatGUID_Std(_GUID_Herkunft)
        End Get
        Set(ByVal Value As String)
            ' The ID is zeroed so that ReadFromDatabase looks the row up by GUID. If no row has
            ' this GUID, the content stays cleared but the GUID is kept, and a later Store then
            ' inserts a new row under it.
            _GUID_Herkunft = FormatGUID_Std(Value)
            _ID_Herkunft = 0

            ReadFromDatabase()
        End Set
    End Property

    Public Property ID_Herkunft As Integer
        Get
            ID_Herkunft = _ID_Herkunft
        End Get
        Set(ByVal Value As Integer)
            ' The GUID is cleared so that the load goes by ID. If no row has this ID, the object
            ' stays blank with an empty GUID. A later Store then generates a GUID, and the insert
            ' path replaces this ID with DMax + 1.
            _ID_Herkunft = Value
            _GUID_Herkunft = ""

            ReadFromDatabase()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Creates an empty object with no keys. It becomes a new row once fields are set and Store is
    ''' called.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application

        ClearData()
    End Sub

    Public Sub New(Application As clsApplication, GUID_Herkunft As String)
        _App = Application
        ' The GUID is normalized before the lookup, so the query and later comparisons use one
        ' form.
        Me._GUID_Herkunft = FormatGUID_Std(GUID_Herkunft)
        _ID_Herkunft = 0

        ReadFromDatabase()
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal ID_Herkunft As Integer)
        _App = Application
        ' The GUID is cleared so that ReadFromDatabase loads purely by this ID and then fills in
        ' the GUID from the row.
        Me._ID_Herkunft = ID_Herkunft
        Me._GUID_Herkunft = ""

        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Finds a non-deleted row whose trimmed name equals the trimmed argument. If one is found, it
    ''' loads that row and ignores the Bemerkung argument. Otherwise it prepares a new, changed
    ''' object. Both string arguments must be non-Nothing.
    ''' </summary>
    Public Sub New(Application As clsApplication, Herkunft As String, Bemerkung As String)
        _App = Application
        ClearData()

        Select Case _App.Database.DBMS
            ' On these two systems both sides are uppercased, so " wald" finds a stored "Wald ".
            ' The other branch compares the trimmed strings without case conversion.
            Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                ' GROSS KLEIN Schreibung wird nicht beachtet
                _ID_Herkunft = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "LTRIM(RTRIM(UPPER(Herkunft)))=UPPER(" & FormatValue(Herkunft.Trim, True, True, "", _App.Database.DBMS) & ") AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
            Case Else
                _ID_Herkunft = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "LTRIM(RTRIM(Herkunft))=" & FormatValue(Herkunft.Trim, True, True, "", _App.Database.DBMS) & " AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
        End Select
        ' The GUID is cleared so that ReadFromDatabase loads by the ID found above.
        _GUID_Herkunft = ""

        If _ID_Herkunft = 0 Then
            ' Assigned through the setters rather than the fields, so the 255-character cut
            ' applies and _HasChanges becomes True, ready for Store.
            Me.Herkunft = Herkunft.Trim
            Me.Bemerkung = Bemerkung.Trim
        Else
            ReadFromDatabase()
        End If
    End Sub

    ''' <summary>
    ''' Every path starts from ClearData, so the object ends up either fully loaded or blank, with
    ''' only the keys possibly set. A GUID takes precedence: its looked-up ID replaces _ID_Herkunft.
    ''' If the GUID is unknown but an ID is present, loading falls back to that ID.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim ds As DataSet
        Dim id As Integer

        ClearData()

        ' Without a connection the object is left cleared but keeps whatever keys were set.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_Herkunft = "" And _ID_Herkunft = 0 Then Exit Sub

        If _GUID_Herkunft <> "" Then
            id = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)

            ' Both keys are unusable here, so loading stops with the content cleared and the
            ' unknown GUID kept.
            If id = 0 And _ID_Herkunft = 0 Then
                ClearData()
                Exit Sub
            End If

            If id > 0 Then
                _ID_Herkunft = id
            End If
        End If

        ' The ID is an Integer concatenated directly into the SQL, so no quoting is needed.
        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblHerkunft WHERE ID_Herkunft=" & _ID_Herkunft, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

        If ds Is Nothing Then
            ClearData()
        Else
            With ds
                If .Tables(0).Rows.Count = 0 Then
                    ClearData()
                Else
					With .Tables(0).Rows(0)
						' The stored GUID overwrites the field, which is how loading by ID fills
						' in GUID_Herkunft.
						_GUID_Herkunft = FormatGUID_Std(NZ(.Item("GUID_Herkunft"), "").ToString)
						_GUID_Replace = FormatGUID_Std(NZ(.Item("GUID_Replace"), "").ToString)
                        _GUID_Import = FormatGUID_Std(NZ(.Item("GUID_Import"), "").ToString)
                        _ID_Herkunft = NZ(.Item("ID_Herkunft"), 0)
                        _ID_Owner = NZ(.Item("ID_Owner"), 0)

                        _Herkunft = NZ(.Item("Herkunft"), "")
                        _ExternalKey = NZ(.Item("ExternalKey"), "")
                        ' RemoveInvalidChars is applied only to Bemerkung and only on load; the
                        ' other text columns are taken as stored.
                        _Bemerkung = RemoveInvalidChars(NZ(.Item("Bemerkung"), ""))
                        _Erfassungsmethodik = NZ(.Item("Erfassungsmethodik"), "")
                        _Kuerzel = NZ(.Item("Kuerzel"), "")

                        ' Each column falls back to the same default that ClearData uses when it
                        ' is NULL, except that Flag_Visible defaults to True.
                        _Flag_Deleted = NZ(.Item("Flag_Deleted"), False)
                        _Flag_Visible = NZ(.Item("Flag_Visible"), True)
                        _Flag_OnlineAuskunft = NZ(.Item("Flag_OnlineAuskunft"), False)

                        _Erfassungstyp = NZ(.Item("Erfassungstyp"), "")
                        _GUID_Ort = FormatGUID_Std(NZ(.Item("GUID_Ort"), "").ToString)
                        _NewID = NZ(.Item("NewID"), 0)
                        _Artengruppe = NZ(.Item("Artengruppe"), "")
                        _Erfassungszeitraum = NZ(.Item("Erfassungszeitraum"), "")
                        _RefID = NZ(.Item("RefID"), 0)

                        _Anzahl = NZ(.Item("Anzahl"), 0)
                        _Kontakt = NZ(.Item("Kontakt"), "")
                        _Vollstaendigkeit = NZ(.Item("Vollstaendigkeit"), "")

                        ' A NULL Date_Create reads as the time of loading, not as Date.MinValue.
                        ' Date_Changed below follows the same rule.
                        _Date_Create = NZ(ds.Tables(0).Rows(0).Item("Date_Create"), Date.MinValue)
                        If _Date_Create = Date.MinValue Then _Date_Create = Now

                        ' The column check lets this read tables without a Date_Insert column; in
                        ' that case _Date_Insert stays Nothing from ClearData.
                        If ds.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(ds.Tables(0).Rows(0).Item("Date_Insert"))

                        _Date_Changed = NZ(ds.Tables(0).Rows(0).Item("Date_Changed"), Date.MinValue)
                        If _Date_Changed = Date.MinValue Then _Date_Changed = Now

                        _Date_Service_Upload = NZ(ds.Tables(0).Rows(0).Item("Date_Service_Upload"), Date.MinValue)
                        ' NULL service dates stay Date.MinValue. CanEditFlagService relies on this
                        ' because year 1 is not greater than 2000.
                        If _Date_Service_Upload = Date.MinValue Then _Date_Service_Upload = Date.MinValue	' kein NULL

                        _Date_Service_Download = NZ(ds.Tables(0).Rows(0).Item("Date_Service_Download"), Date.MinValue)
                        If _Date_Service_Download = Date.MinValue Then _Date_Service_Download = Date.MinValue	' kein NULL

                        _Flag_Service = NZ(ds.Tables(0).Rows(0).Item("Flag_Service"), 0)
                        ' A freshly loaded state counts as unchanged, so Store does nothing until
                        ' a setter changes a value.
                        _HasChanges = False
                    End With

					ds.Dispose()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' CanStore clears this list at its start, and Store clears it when there is no connection. The
    ''' property returns this same list instance, so a caller holding it sees later updates.
    ''' </summary>
    Private _CanStoreErrors As List(Of String) = New List(Of String)
    Public ReadOnly Property LastCanStoreErrors As List(Of String)
        Get
            Return _CanStoreErrors
        End Get
    End Property

	''' <summary>
	''' Checks run in order, and each later check runs only while rt is still True. A failure
	''' therefore usually records one message. ExcludeCheckIDOwner = True skips only the empty-name
	''' check; the owner test inside CanEdit still runs.
	''' </summary>
	Public Function CanStore(Optional ByVal ExcludeCheckIDOwner As Boolean = False) As Boolean
		Dim rt As Boolean = True
        Dim tmp As String = ""
        Dim CompanyOldValue As String

        _CanStoreErrors.Clear()

        If Not CanEdit(tmp) Then
            rt = False
            _CanStoreErrors.Add(tmp)
        End If
		If Not ExcludeCheckIDOwner Then
			If rt Then
				If _Herkunft.Trim = "" Then
					rt = False
                    _CanStoreErrors.Add("Es wurde keine Herkunftsbezeichnung angegeben.")
                End If
			End If
		End If
		If rt Then
            ' Whether the record is new is decided by counting rows with this GUID. For a new
            ' record, any row with the same trimmed name (not flagged deleted) blocks the store.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
				' Datensatz ist noch NICHT in der Datenbank vorhanden !
				' - Hauptschlüssel darf auch nicht bereits vorhanden sein

				Select Case _App.Database.DBMS
					Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "RTRIM(LTRIM(UPPER(Herkunft)))=UPPER(" & FormatValue(_Herkunft.Trim, True, True, "", _App.Database.DBMS) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            rt = False
                            _CanStoreErrors.Add("Die angegebene Herkunft ist bereits vorhanden.")
                        End If
                    Case Else
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "RTRIM(LTRIM(Herkunft))=" & FormatValue(_Herkunft.Trim, True, True, "", _App.Database.DBMS) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                            rt = False
                            _CanStoreErrors.Add("Die angegebene Herkunft ist bereits vorhanden.")
                        End If
                End Select
			Else
                ' Veränderte Identifier prüfen
                '
                CompanyOldValue = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Herkunft", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString.Trim
                ' The comparison ignores case and surrounding spaces. Example: renaming "Wald" to
                ' "WALD" skips the duplicate query on every DBMS, while "Wald" to "Feld" runs it.
                If CompanyOldValue.Trim.ToLower <> _Herkunft.Trim.ToLower Then
                    Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                            ' GROSS KLEIN Schreibung wird nicht beachtet
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "RTRIM(LTRIM(UPPER(Herkunft)))=UPPER(" & FormatValue(_Herkunft.Trim, True, True, "", _App.Database.DBMS) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                                rt = False
                                _CanStoreErrors.Add("Die angegebene Herkunft ist bereits vorhanden.")
                            End If
                        Case Else
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "RTRIM(LTRIM(Herkunft))=" & FormatValue(_Herkunft.Trim, True, True, "", _App.Database.DBMS) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                                rt = False
                                _CanStoreErrors.Add("Die angegebene Herkunft ist bereits vorhanden.")
                            End If
                    End Select
                End If
			End If
		End If

		Return rt
	End Function
    ''' <summary>
    ''' The lock check comes before the owner check, so a locked record reports the lock message.
    ''' When the method returns True, CanEditText is left untouched.
    ''' </summary>
    Public Function CanEdit(ByRef CanEditText As String) As Boolean
        If IsLocked Then
            CanEditText = "Die Herkunft besitzt einen Änderungsschutz."
            Return False
        End If

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then
            CanEditText = "Diese Herkunft ist eine offizielle Herkunft. Sie besitzen keine Berechtigung zum Bearbeiten dieser offiziellen Herkunft."
            Return False
        End If

        Return True
    End Function

	''' <summary>
	''' Order of work: connection check, owner check, change check, GUID assignment, CanStore,
	''' Oracle CLOB staging, then INSERT or UPDATE and the follow-up. ExcludeCheckIDOwner only skips
	''' the owner test here; CanStore below is called with its default.
	''' </summary>
	Public Function Store(Optional ByVal ExcludeCheckIDOwner As Boolean = False) As Boolean
		Dim sql As New System.Text.StringBuilder
		Dim DateString As String
		Dim s_Erfassungszeitraum As String
        Dim s_Bemerkung, s_Contact, s_Type As String

        If _App.Database.OLEDBConnection Is Nothing Then
            ' The error list is emptied, but no message is added, so a False result here comes
            ' with an empty LastCanStoreErrors.
            _CanStoreErrors.Clear()

            Return False
		End If

		If Not ExcludeCheckIDOwner Then
			' Returns before CanStore, so LastCanStoreErrors still holds the results of the
			' previous validation.
			If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then Return False
		End If

        ' An untouched object returns True before any validation and does not receive a GUID.
        If Not _HasChanges Then Return True

        ' Neue Objekte die nicht gesetzt wurden, müssen eine neue GUID erhalten
        '
        If _GUID_Herkunft = "" Then _GUID_Herkunft = FormatGUID_Std(System.Guid.NewGuid.ToString)

        ' Datenfelder füllen
        '
        If Not CanStore Then
            ' A validation failure stops the write only for records not flagged as deleted. A
            ' record flagged deleted is written even if, for example, its name duplicates another
            ' row.
            If Not _Flag_Deleted Then
                Return False
            End If
        End If

        ' One timestamp is used for every date column in this statement, so an insert gets
        ' identical Date_Create, Date_Insert and Date_Changed values.
        DateString = FormatDate(Now, _App.Database.OLEDBConnection)

        s_Bemerkung = _Bemerkung.Trim
        s_Contact = _Kontakt.Trim
        s_Type = _Artengruppe.Trim
        s_Erfassungszeitraum = _Erfassungszeitraum.Trim

        ' Only Oracle needs special handling here; other systems put the full text directly into
        ' the statement.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eOracle
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

                ' Texts longer than 4000 characters are queued with OracleUpdateCLOB_Add, keyed by
                ' GUID, and the statement carries only their first 4000 characters. Example: a
                ' 5000-character Bemerkung is queued in full and characters 0–3999 go into the
                ' INSERT or UPDATE.
                If s_Bemerkung.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblHerkunft", "Bemerkung", s_Bemerkung, "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True))
                    s_Bemerkung = s_Bemerkung.Substring(0, 4000)
                End If

                If s_Contact.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblHerkunft", "Kontakt", s_Contact, "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True))
                    s_Contact = s_Contact.Substring(0, 4000)
                End If

                If s_Type.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblHerkunft", "Artengruppe", s_Type, "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True))
                    s_Type = s_Type.Substring(0, 4000)
                End If

                If s_Erfassungszeitraum.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblHerkunft", "Erfassungszeitraum", s_Erfassungszeitraum, "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True))
                    s_Erfassungszeitraum = s_Erfassungszeitraum.Substring(0, 4000)
                End If
        End Select

        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
            ' Datensatz ist noch NICHT in der Datenbank vorhanden !

            _ID_Herkunft = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Herkunft", "tblHerkunft", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) + 1

            sql.Append("INSERT INTO tblHerkunft (")
            sql.Append("GUID_Herkunft,GUID_Replace,GUID_Import,ID_Herkunft,Herkunft,Bemerkung,RefID,ID_Owner,")
			sql.Append("Flag_Deleted,NewID,Flag_Visible,Flag_OnlineAuskunft,Erfassungstyp,GUID_Ort,Artengruppe,Erfassungsmethodik,")
			sql.Append("Erfassungszeitraum,Anzahl,Kontakt,Vollstaendigkeit,Kuerzel,ExternalKey,")
			sql.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            sql.Append(") VALUES (")

			' The values must follow the exact column order listed above, so adding a column means
			' changing both the list and this value sequence.
			sql.Append(FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & "," & _ID_Herkunft & "," & FormatValue(_Herkunft, True) & "," & FormatValue(s_Bemerkung, True) & "," & FormatValue(_RefID, , True, "0") & "," & FormatValue(_ID_Owner, , True, "0") & ",")
            sql.Append(FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & "," & FormatValue(_NewID, , True, "0") & "," & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_OnlineAuskunft, _App.Database.OLEDBConnection) & "," & FormatValue(_Erfassungstyp, True) & "," & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & "," & FormatValue(s_Type, True) & "," & FormatValue(_Erfassungsmethodik, True) & "," & FormatValue(s_Erfassungszeitraum, True) & ",")

			sql.Append(FormatValue(_Anzahl, , True, "0") & "," & FormatValue(s_Contact, True) & "," & FormatValue(_Vollstaendigkeit, True) & "," & FormatValue(_Kuerzel, True) & "," & FormatValue(_ExternalKey, True) & ",")

            sql.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",")
			sql.Append(DateString & "," & DateString & "," & DateString)

            sql.Append(")")

            _App.NetObjects.Query.InitQuery(sql.ToString)
        Else
            ' Daten bereits vorhanden => UPDATE durchführen
            '
            sql.Append("UPDATE tblHerkunft SET ")

            ' The UPDATE is keyed by GUID and never touches Date_Create, Date_Insert or the
            ' service dates. ID_Herkunft is rewritten with the in-memory value.
            sql.Append("GUID_Replace=" & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection, ",", True) & ",GUID_Import=" & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & ",ID_Herkunft=" & _ID_Herkunft & ",Herkunft=" & FormatValue(_Herkunft, True) & ",")
            sql.Append("Bemerkung=" & FormatValue(s_Bemerkung, True) & ",RefID=" & FormatValue(_RefID, , True, "0") & ",ID_Owner=" & FormatValue(_ID_Owner, , True, "0") & ",Kuerzel=" & FormatValue(_Kuerzel, True) & ",")
            sql.Append("Flag_Deleted=" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & ",NewID=" & FormatValue(_NewID, , True, "0") & ", Flag_Visible=" & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ", Flag_OnlineAuskunft=" & FormatBoolean(_Flag_OnlineAuskunft, _App.Database.OLEDBConnection) & ",")
            sql.Append("Erfassungstyp=" & FormatValue(_Erfassungstyp, True) & ",GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ",Artengruppe=" & FormatValue(s_Type, True) & ",")
            sql.Append("Erfassungsmethodik=" & FormatValue(_Erfassungsmethodik, True) & ",Erfassungszeitraum=" & FormatValue(s_Erfassungszeitraum, True) & ",Anzahl=" & FormatValue(_Anzahl, , True, "0") & ",")

			sql.Append("Kontakt=" & FormatValue(s_Contact, True) & ",Vollstaendigkeit=" & FormatValue(_Vollstaendigkeit, True) & ",ExternalKey=" & FormatValue(_ExternalKey, True) & ",")

            ' Flag_Service hier updaten, damit Veränderungen RICHTIG in den Dienst geschoben werden können.
            '
            sql.Append("Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",Date_Changed=" & DateString)

            sql.Append(" WHERE GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True))

            _App.NetObjects.Query.InitQuery(sql.ToString)
        End If

        ' Success means at least one affected row. Only then is the object marked clean and the
        ' Herkunft combo dataset refreshed. With zero rows, _HasChanges stays True, so a later
        ' Store tries again.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    ' Memos speichern
                    '
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select

            _HasChanges = False
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)

            Store = True
        Else
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    ' Temp - CLOBS löschen
                    '
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select

            Store = False
        End If
    End Function

    ''' <summary>
    ''' Lock, then owner, then locks on dependent rows; the first failing check sets CanDeleteText.
    ''' HasLockedChilds is queried only when the cheaper checks pass.
    ''' </summary>
    Public Function CanDelete(ByRef CanDeleteText As String) As Boolean
        If IsLocked Then
            CanDeleteText = "Diese Herkunft besitzt einen Änderungsschutz."
            Return False
        End If

        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then
            CanDeleteText = "Diese Herkunft ist eine offizielle Herkunft. Sie besitzen keine Berechtigung zum Löschen dieser offiziellen Herkunft."
            Return False
        End If

        If HasLockedChilds Then
            CanDeleteText = "Abhängige Elemente besitzen einen Änderungsschutz."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Resets every content field and _HasChanges but leaves _GUID_Herkunft, _ID_Herkunft, _App and
    ''' the error list untouched. ReadFromDatabase depends on the keys surviving this call.
    ''' </summary>
    Private Sub ClearData()
        _Herkunft = ""
        _ExternalKey = ""
        _Bemerkung = ""
        _RefID = 0
        _ID_Owner = 0
        _Flag_Deleted = False
        _NewID = 0
        _Flag_Visible = True
		_Flag_OnlineAuskunft = False
		_Erfassungsmethodik = ""
        _Erfassungstyp = ""
        _Erfassungszeitraum = ""
        _Anzahl = 0
        _Artengruppe = ""
        _Kontakt = ""
        _Vollstaendigkeit = ""
        _Kuerzel = ""
        _GUID_Ort = ""

        _Date_Changed = Date.MinValue
        _Date_Create = Date.MinValue
        _Date_Insert = Nothing
        _Date_Service_Upload = Date.MinValue
        _Date_Service_Download = Date.MinValue
        _Flag_Service = False
        _GUID_Replace = ""
        _GUID_Import = ""

        _HasChanges = False
    End Sub

    ''' <summary>
    ''' Without a replacement GUID and without Force, a record still in use (UseStatus.Sum &gt; 0)
    ''' is refused. Otherwise references are rewritten before the record is flagged and stored. The
    ''' row itself is never removed here, only marked.
    ''' </summary>
    Public Function Delete(GUID_Replace As String, Force As Boolean) As Boolean
        Dim tmp As String = ""

        If Not CanDelete(tmp) Then Return False

        ' With Force = True the usage test is skipped and the references are cleared even while
        ' they are in use.
        If GUID_Empty(GUID_Replace) AndAlso Not Force Then
            If UseStatus.Sum > 0 Then
                Return False
            End If
        End If

        If GUID_Empty(GUID_Replace) Then
            ' Herkunft löschen ohne ersetzen
            '
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET GUID_Herkunft=NULL, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection) & " WHERE GUID_Herkunft=" & FormatGUID(GUID_Herkunft, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            ' Dependent rows in both tblDaten and tblTrash lose the reference and get a new
            ' Date_Changed value, so both tables stop pointing at this GUID.
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblTrash SET GUID_Herkunft=NULL, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection) & " WHERE GUID_Herkunft=" & FormatGUID(GUID_Herkunft, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
        Else
            ' Herkunft mit einer neuen ersetzen
            '
            Application.NetObjects.Functions.ReplaceGUIDHerkunft(Application, _GUID_Herkunft, GUID_Replace)

            ' Written to the field directly, so it is saved only if _HasChanges gets set, for
            ' example by the flag setters below.
            _GUID_Replace = FormatGUID_Std(GUID_Replace)
        End If

        ' Usage is read again after the rewrite. Only when nothing references the record anymore
        ' is it flagged deleted and hidden; otherwise it stays active.
        If UseStatus.Sum = 0 Then
            Flag_Deleted = True
            Flag_Visible = False
        End If

		' Called with the default argument, so the owner test runs. A record flagged deleted
		' passes even if CanStore fails. The return value of Delete is the result of this Store.
		Return Store()
    End Function
End Class
