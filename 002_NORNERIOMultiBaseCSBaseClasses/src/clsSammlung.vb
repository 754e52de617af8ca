' Loads, edits, validates and saves one row of tblSammlung through the application's database
' helper objects, keyed by its GUID or its integer ID. The key constructors and the GUID_Sammlung
' and ID_Sammlung setters call ReadFromDatabase, which resets the fields with ClearData and then
' refills them from the row. The property setters raise _HasChanges only when a value really
' differs. Store checks the owner and CanStore, then writes an INSERT or an UPDATE depending on
' whether the GUID already exists, with extra handling of long text on Oracle. Delete detaches or
' reassigns the tblDaten and tblTrash rows that refer to this record, then soft-deletes it through
' Store.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class clsSammlung

#Region " ------------------------ Declarations ------------------------------------------------------- "
    ''' <summary>
    ''' _App supplies the connection, transaction, timeout, DBMS kind, user rights and helper
    ''' objects that the database calls here use, so it must be set before any load, check or save.
    ''' </summary>
    Private _App As BaseClasses.clsApplication
    ''' <summary>
    ''' _GUID_Sammlung and _ID_Sammlung are the row keys. ClearData never resets them, so after a
    ''' failed load the object still carries the key that was asked for.
    ''' </summary>
    Private _GUID_Sammlung As String = ""
    Private _ID_Sammlung As Integer = 0
    Private _ID_Owner As Integer = 0
    Private _Sammlung As String = ""
    Private _ExternalKey As String = ""
    Private _Bemerkung As String = ""
    Private _RefID As Integer = 0
    Private _Flag As Boolean = False
    Private _Flag_Deleted As Boolean = False
    Private _NewID As Integer = 0
    Private _Flag_Visible As Boolean = True

    ''' <summary>
    ''' Filled from the row on load, and by Delete when references are moved to another record;
    ''' there is no public setter.
    ''' </summary>
    Private _GUID_Replace As String = ""
    Private _GUID_Import As String = ""

    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    Private _Date_Insert As Nullable(Of Date)

    Private _Flag_Service As Boolean = False

    ''' <summary>
    ''' Raised by setters only on a real change, and cleared by ClearData and by a successful Store.
    ''' While it is False, Store returns True without writing anything.
    ''' </summary>
    Private _HasChanges As Boolean

    ''' <summary>
    ''' Holds the messages from the latest CanStore run. CanStore clears it each time and stops at
    ''' the first rule that fails, so it holds at most one entry.
    ''' </summary>
    Private _CanStoreErrors As New List(Of String)
#End Region

#Region " ------------------------ Properties ---------------------------------------------------------- "
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value
        End Set
    End Property
    ''' <summary>
    ''' Queried anew on every read, so two reads around data changes can differ; Delete relies on
    ''' this when it asks whether the record is still in use.
    ''' </summary>
    Public ReadOnly Property UseStatus() As clsDataCounter
        Get
            Return Application.NetObjects.Functions.GetUseStatus(Application, Tables.clsTables.eTables.tblSammlung, _GUID_Sammlung)
        End Get
    End Property


    Public ReadOnly Property HasChanges() As Boolean
        Get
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


    Public ReadOnly Property GUID_Replace() As String
        Get
            Return FormatGUID_Std(_GUID_Replace)
        End Get
    End Property

    Public Property GUID_Import() As String
        Get
            Return FormatGUID_Std(_GUID_Import)
        End Get
        Set(ByVal Value As String)
            ' An all-zero GUID is kept as an empty string. The comparison goes through GUID_Equal,
            ' so assigning the same GUID again does not raise HasChanges.
            If GUID_Equal(Value, System.Guid.Empty.ToString) Then Value = ""
            If GUID_Equal(_GUID_Import, Value) Then Exit Property
            _GUID_Import = Value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag_Service() As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the same value is ignored, and while CanEditFlagService is False every
            ' assignment is dropped silently, leaving HasChanges untouched.
            If Flag_Service = Value Then Exit Property
            If CanEditFlagService = False Then Exit Property
            _HasChanges = True
            _Flag_Service = Value
        End Set
    End Property
    Public ReadOnly Property CanEditFlagService As Boolean
        Get
            ' Locked only when the flag is set and an upload year above 2000 exists. A record that
            ' was never uploaded has Date.MinValue or Nothing (year 1), so it stays editable.
            If _Flag_Service And _Date_Service_Upload.Year > 2000 Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Property ID_Owner() As Integer
        Get
            Return _ID_Owner
        End Get
        Set(ByVal Value As Integer)
            If _ID_Owner = Value Then Exit Property
            ' Only 0 or the current user's owner ID can be assigned, and any other positive ID is
            ' ignored without error. Example: if the user's owner ID is 5, assigning 7 keeps the
            ' old value, while assigning 0 clears the ownership.
            If Value > 0 And Value <> _App.UserRights.ID_Owner Then
                Exit Property
            End If
            _HasChanges = True
            _ID_Owner = Value
        End Set
    End Property

    Public Property ExternalKey() As String
        Get
            Return _ExternalKey
        End Get
        Set(ByVal Value As String)
            ' Truncation to 255 happens before trimming, so a 255-character prefix that ends in
            ' spaces is stored shorter than 255. Values assigned here are stored trimmed, but
            ' values loaded from the row are not.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)
            If _ExternalKey <> Value.Trim Then
                _ExternalKey = Value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Sammlung() As String
        Get
            Return _Sammlung
        End Get
        Set(ByVal Value As String)
            ' Compared after trimming, so adding only surrounding spaces is not a change, while a
            ' change in letter case is.
            If _Sammlung <> Value.Trim Then
                _Sammlung = Value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Bemerkung() As String
        Get
            Return _Bemerkung
        End Get
        Set(ByVal Value As String)
            If _Bemerkung <> Value.Trim Then
                _Bemerkung = Value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return _RefID
        End Get
        Set(ByVal Value As Integer)
            If _RefID <> Value Then
                _RefID = Value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Flag() As Boolean
        Get
            Return _Flag
        End Get
        Set(ByVal Value As Boolean)
            If _Flag <> Value Then
                _Flag = Value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Flag_Deleted() As Boolean
        Get
            Return _Flag_Deleted
        End Get
        Set(ByVal Value As Boolean)
            If _Flag_Deleted <> Value Then
                _Flag_Deleted = Value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property NewID() As Integer
        Get
            Return _NewID
        End Get
        Set(ByVal Value As Integer)
            If _NewID <> Value Then
                _NewID = Value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Flag_Visible() As Boolean
        Get
            Return _Flag_Visible
        End Get
        Set(ByVal Value As Boolean)
            If _Flag_Visible <> Value Then
                _Flag_Visible = Value
                _HasChanges = True
            End If
        End Set
    End Property


    Public Property GUID_Sammlung() As String
        Get
            Return FormatGUID_Std(_GUID_Sammlung)
        End Get
        Set(ByVal Value As String)
            ' Assigning a GUID drops the current ID and any unsaved edits, then reloads. If the
            ' GUID is not found, the fields are left cleared but the GUID is kept.
            _GUID_Sammlung = FormatGUID_Std(Value)
            _ID_Sammlung = 0
            ReadFromDatabase()
        End Set
    End Property
    Public Property ID_Sammlung() As Integer
        Get
            Return _ID_Sammlung
        End Get
        Set(ByVal Value As Integer)
            ' The GUID is emptied so that ReadFromDatabase looks the row up by ID alone. An
            ' unknown ID leaves the fields cleared while keeping the ID.
            _ID_Sammlung = Value
            _GUID_Sammlung = ""
            ReadFromDatabase()
        End Set
    End Property

#End Region

#Region " ------------------------ Constructor -------------------------------------------------------- "
    ''' <summary>
    ''' Starts an empty record. Because Store skips unchanged records, it is inserted only after
    ''' some setter has changed a value.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        _App = Application
        ClearData()
    End Sub

    ''' <summary>
    ''' ReadFromDatabase resolves this GUID to its ID before reading the row.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal GUID_Sammlung As String)
        _App = Application
        _GUID_Sammlung = FormatGUID_Std(GUID_Sammlung)
        _ID_Sammlung = 0
        ReadFromDatabase()
    End Sub

    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal ID_Sammlung As Integer)
        _App = Application
        _ID_Sammlung = ID_Sammlung
        _GUID_Sammlung = ""
        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Reuses an existing row that is not deleted and has the same trimmed name, loading it in
    ''' full; otherwise it prepares a new record that is not yet saved. On Oracle and PostgreSQL
    ''' both sides are upper-cased, so the match ignores case; elsewhere the database's own
    ''' comparison rules decide.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal Sammlung As String, ByVal Bemerkung As String)
        _App = Application
        ClearData()

        Select Case _App.Database.DBMS
            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                _ID_Sammlung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "LTRIM(RTRIM(UPPER(Sammlung)))=UPPER(" & FormatValue(Sammlung.Trim, True, True, "", _App.Database.DBMS) & ") AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
            Case Else
                _ID_Sammlung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "LTRIM(RTRIM(Sammlung))=" & FormatValue(Sammlung.Trim, True, True, "", _App.Database.DBMS) & " AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
        End Select


        ' A new record takes its values through the setters, which raises HasChanges. A later
        ' Store then creates the GUID, and CanStore checks the name for duplicates again at that
        ' time.
        _GUID_Sammlung = ""
        If _ID_Sammlung = 0 Then
            Me.Sammlung = Sammlung.Trim
            Me.Bemerkung = Bemerkung.Trim
        Else
            ReadFromDatabase()
        End If
    End Sub
#End Region

#Region " ------------------------ Functions ----------------------------------------------------------- "
    ''' <summary>
    ''' Every path starts with ClearData, so unsaved edits are lost and a failed read leaves the
    ''' defaults. A GUID takes priority: it is first resolved to an ID, and the row is then read by
    ''' that ID.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim rst As DataSet
        Dim i As Integer

        ClearData()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' With no key at all, the object stays an empty record and no query runs.
        If _GUID_Sammlung = "" And _ID_Sammlung = 0 Then Exit Sub

        If _GUID_Sammlung <> "" Then
            i = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0))
            ' If the GUID is unknown but an ID is also set, the read falls back to that ID; only
            ' when both fail does it give up.
            If i = 0 And _ID_Sammlung = 0 Then
                ClearData()
                Exit Sub
            Else
                If i > 0 Then _ID_Sammlung = i
            End If
        End If

        ' The row is read by integer ID, which the GUID step above has already resolved whenever a
        ' GUID was given.
        rst = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblSammlung WHERE ID_Sammlung=" & _ID_Sammlung, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

        If rst Is Nothing Then
            ClearData()
            Exit Sub
        Else
            ' A missing row leaves the defaults in place but keeps the requested key.
            If rst.Tables(0).Rows.Count = 0 Then
                ClearData()
            Else
                ' Each column goes through NZ with a fallback, so database NULLs become empty
                ' strings, zeros or False before the CStr, CInt and CBool conversions.
                ' Flag_Visible falls back to True.
                _GUID_Sammlung = FormatGUID_Std(NZ(rst.Tables(0).Rows(0)("GUID_Sammlung"), "").ToString)
                _GUID_Replace = FormatGUID_Std(NZ(rst.Tables(0).Rows(0)("GUID_Replace"), "").ToString)
                _GUID_Import = FormatGUID_Std(NZ(rst.Tables(0).Rows(0)("GUID_Import"), "").ToString)
                _ID_Sammlung = CInt(NZ(rst.Tables(0).Rows(0)("ID_Sammlung"), 0))
                _ID_Owner = CInt(NZ(rst.Tables(0).Rows(0)("ID_Owner"), 0))
                _Sammlung = CStr(NZ(rst.Tables(0).Rows(0)("Sammlung"), ""))
                _ExternalKey = CStr(NZ(rst.Tables(0).Rows(0)("ExternalKey"), ""))
                ' Bemerkung is the only field that is passed through RemoveInvalidChars on load.
                _Bemerkung = RemoveInvalidChars(CStr(NZ(rst.Tables(0).Rows(0)("Bemerkung"), "")))
                _Flag = CBool(NZ(rst.Tables(0).Rows(0)("Flag"), False))
                _Flag_Deleted = CBool(NZ(rst.Tables(0).Rows(0)("Flag_Deleted"), False))
                _Flag_Visible = CBool(NZ(rst.Tables(0).Rows(0)("Flag_Visible"), True))
                _NewID = CInt(NZ(rst.Tables(0).Rows(0)("NewID"), 0))
                _RefID = CInt(NZ(rst.Tables(0).Rows(0)("RefID"), 0))

                _Date_Create = CDate(NZ(rst.Tables(0).Rows(0)("Date_Create"), Date.MinValue))
                ' A missing creation date or change date is shown as the current time. The upload
                ' and download dates keep MinValue, which CanEditFlagService treats as never
                ' uploaded.
                If _Date_Create = Date.MinValue Then _Date_Create = Now
                ' Date_Insert is read only when the column exists; otherwise it stays Nothing from
                ' ClearData.
                If rst.Tables(0).Columns.Contains("Date_Insert") Then
                    _Date_Insert = DBValueToNullableDate(rst.Tables(0).Rows(0)("Date_Insert"))
                End If
                _Date_Changed = CDate(NZ(rst.Tables(0).Rows(0)("Date_Changed"), Date.MinValue))
                If _Date_Changed = Date.MinValue Then _Date_Changed = Now
                _Date_Service_Upload = CDate(NZ(rst.Tables(0).Rows(0)("Date_Service_Upload"), Date.MinValue))
                If _Date_Service_Upload = Date.MinValue Then _Date_Service_Upload = Date.MinValue
                _Date_Service_Download = CDate(NZ(rst.Tables(0).Rows(0)("Date_Service_Download"), Date.MinValue))
                If _Date_Service_Download = Date.MinValue Then _Date_Service_Download = Date.MinValue

                _Flag_Service = CBool(NZ(rst.Tables(0).Rows(0)("Flag_Service"), 0))

                _HasChanges = False
                rst.Dispose()
            End If
        End If
    End Sub

    Public ReadOnly Property LastCanStoreErrors() As List(Of String)
        Get
            Return _CanStoreErrors
        End Get
    End Property

    ''' <summary>
    ''' Counts active entries in tblLockStatus (ID_Locktype above 0, not deleted) for tblDaten rows
    ''' that refer to this GUID. Only when there are none does it run the same count for tblTrash
    ''' rows.
    ''' </summary>
    Public ReadOnly Property HasLockedChilds() As Boolean
        Get
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                Return True
            ElseIf _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a Boolean boxed in Object. CanEditText is written only on refusal, so callers should
    ''' initialise it. A record with owner 0 is editable by everyone.
    ''' </summary>
    Public Function CanEdit(ByRef CanEditText As String) As Object
        If ID_Owner > 0 AndAlso ID_Owner <> _App.UserRights.ID_Owner Then
            CanEditText = "Die Sammlung ist eine offizielle Sammlung. Sie besitzen keine Rechte zum Bearbeiten dieser offiziellen Sammlung."
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Checks the owner rule first, then the lock check on dependent rows, which costs up to two
    ''' database counts. The text describes the first rule that failed.
    ''' </summary>
    Public Function CanDelete(ByRef CanDeleteText As String) As Boolean
        If ID_Owner > 0 And ID_Owner <> _App.UserRights.ID_Owner Then
            CanDeleteText = "Die Sammlung ist eine offizielle Sammlung. Sie besitzen keine Rechte zum Löschen dieser offiziellen Sammlung."
            Return False
        End If

        If HasLockedChilds Then
            CanDeleteText = "Abhängige Elemente besitzen einen Änderungsschutz."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs the rules in the order owner, non-empty name, unique name, and skips the later ones
    ''' once a rule fails. ExcludeCheckIDOwner skips the owner rule. Uniqueness is judged only
    ''' against rows not flagged deleted.
    ''' </summary>
    Public ReadOnly Property CanStore(Optional ByVal ExcludeCheckIDOwner As Boolean = False) As Boolean
        Get
            Dim strID_Sammlung As String
            Dim blnCanStore As Boolean = True

            Me._CanStoreErrors.Clear()

            If ExcludeCheckIDOwner = False Then
                If blnCanStore Then
                    If (_ID_Owner > 0 And _ID_Owner <> _App.UserRights.ID_Owner) Then
                        blnCanStore = False
                        _CanStoreErrors.Add("Sie besitzen keine Berechtigung diese Sammlung zu bearbeiten.")
                    End If
                End If
            End If
            If blnCanStore Then
                If _Sammlung.Trim = "" Then
                    blnCanStore = False
                    _CanStoreErrors.Add("Es wurde kein Sammlungsname angegeben.")
                End If
            End If
            If blnCanStore Then
                ' A GUID not yet in the table means the save will be an INSERT, which is the same
                ' test Store uses. Such a record must not share its trimmed name with any existing
                ' row.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "RTRIM(LTRIM(UPPER(Sammlung)))=UPPER(" & FormatValue(_Sammlung.Trim, True, True, "", _App.Database.DBMS) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                                blnCanStore = False
                                _CanStoreErrors.Add("Der angegebene Sammlungsname ist bereits vorhanden.")
                            End If
                        Case Else
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "RTRIM(LTRIM(Sammlung))=" & FormatValue(_Sammlung.Trim, True, True, "", _App.Database.DBMS) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                                blnCanStore = False
                                _CanStoreErrors.Add("Der angegebene Sammlungsname ist bereits vorhanden.")
                            End If
                    End Select
                Else
                    strID_Sammlung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Sammlung", "tblSammlung", "GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString.Trim
                    ' An existing record is checked for duplicates only when its name differs from
                    ' the stored one ignoring case, so it never collides with its own row.
                    ' Example: stored "Alpha" and new "ALPHA" pass with no query, while new "Beta"
                    ' is searched for.
                    If strID_Sammlung.Trim.ToLower <> _Sammlung.Trim.ToLower Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "RTRIM(LTRIM(UPPER(Sammlung)))=UPPER(" & FormatValue(_Sammlung.Trim, True, True, "", _App.Database.DBMS) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                                    blnCanStore = False
                                    _CanStoreErrors.Add("Der angegebene Sammlungsname ist bereits vorhanden.")
                                End If
                            Case Else
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "RTRIM(LTRIM(Sammlung))=" & FormatValue(_Sammlung.Trim, True, True, "", _App.Database.DBMS) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                                    blnCanStore = False
                                    _CanStoreErrors.Add("Der angegebene Sammlungsname ist bereits vorhanden.")
                                End If
                        End Select
                    End If
                End If
            End If
            Return blnCanStore
        End Get
    End Property

    ''' <summary>
    ''' Returns True without writing when nothing changed. It returns False when there is no
    ''' connection, the owner belongs to someone else, CanStore fails, or no row is affected.
    ''' ExcludeCheckIDOwner skips the owner test both here and in CanStore.
    ''' </summary>
    Public Function Store(Optional ByVal ExcludeCheckIDOwner As Boolean = False) As Boolean
        Dim sb As New StringBuilder
        Dim strDate_Changed As String
        Dim strBemerkungForSave As String

        If _App.Database.OLEDBConnection Is Nothing Then
            _CanStoreErrors.Clear()
            Return False
        End If

        If ExcludeCheckIDOwner = False Then
            If (_ID_Owner > 0 And _ID_Owner <> _App.UserRights.ID_Owner) Then
                Return False
            End If
        End If

        ' An unchanged record skips CanStore entirely, so LastCanStoreErrors keeps the result of
        ' an earlier check.
        If _HasChanges = False Then Return True

        ' The GUID is created before CanStore runs, so CanStore still finds it absent from the
        ' table and applies the rule for new records.
        If _GUID_Sammlung = "" Then _GUID_Sammlung = FormatGUID_Std(System.Guid.NewGuid.ToString)

        ' A record flagged deleted is saved even when CanStore fails, so a soft delete goes
        ' through despite an empty or duplicate name; CanStore still fills LastCanStoreErrors.
        If CanStore(ExcludeCheckIDOwner) = False And _Flag_Deleted = False Then
            Return False
        End If

        ' The same timestamp goes into every date column of this statement, and the in-memory
        ' Date_Changed is not updated by the save.
        strDate_Changed = FormatDate(Now, _App.Database.OLEDBConnection)
        strBemerkungForSave = _Bemerkung.Trim

        Select Case _App.Database.DBMS
            Case eDBMS.eOracle
                ' On Oracle, OracleUpdateCLOB_DoWork runs before any queuing, and again after a
                ' successful write; OracleUpdateCLOB_Clear runs on failure. A Bemerkung longer
                ' than 4000 characters is queued in full and cut to 4000 for the main statement.
                ' Example: 4500 characters put the first 4000 into the SQL and all 4500 into the
                ' queue.
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                If strBemerkungForSave.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblSammlung", "Bemerkung", strBemerkungForSave, "GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection))
                    strBemerkungForSave = strBemerkungForSave.Substring(0, 4000)
                End If
            Case Else
        End Select

        ' Whether the GUID exists in the table decides between INSERT and UPDATE.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
            'INSERT
            _ID_Sammlung = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Sammlung", "tblSammlung", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) + 1)
            ' The new ID is the current maximum ID plus one (for example 41 becomes 42).
            ' Date_Create, Date_Insert and Date_Changed all receive the same timestamp.
            sb.Append("INSERT INTO tblSammlung (")
            sb.Append("GUID_Sammlung,GUID_Replace,GUID_Import,ID_Sammlung,Sammlung,Bemerkung,RefID,ID_Owner,Flag,")
            sb.Append("Flag_Deleted,NewID,Flag_Visible,ExternalKey,")
            sb.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            sb.Append(") VALUES (")
            sb.Append(FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection) & "," & _ID_Sammlung & "," & FormatValue(_Sammlung) & "," & FormatValue(strBemerkungForSave) & "," & FormatValue(_RefID, False, True, "0") & "," & FormatValue(_ID_Owner, False, True, "0") & "," & FormatBoolean(_Flag, _App.Database.OLEDBConnection) & ",")
            sb.Append(FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & "," & FormatValue(_NewID, False, True, "0") & "," & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & "," & FormatValue(_ExternalKey) & ",")
            sb.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & strDate_Changed & "," & strDate_Changed & "," & strDate_Changed)
            sb.Append(")")
            _App.NetObjects.Query.InitQuery(sb.ToString)
        Else
            'UPDATE
            sb.Append("UPDATE tblSammlung SET ")
            ' Rewrites every editable column by GUID but leaves GUID_Sammlung, Date_Create and
            ' Date_Insert untouched.
            sb.Append("GUID_Replace=" & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection) & ",GUID_Import=" & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection) & ",ID_Sammlung=" & _ID_Sammlung & ",Sammlung=" & FormatValue(_Sammlung) & ",ExternalKey=" & FormatValue(_ExternalKey) & ",")
            sb.Append("Bemerkung=" & FormatValue(strBemerkungForSave) & ",RefID=" & FormatValue(_RefID, False, True, "0") & ",ID_Owner=" & FormatValue(_ID_Owner, False, True, "0") & ",Flag=" & FormatBoolean(_Flag, _App.Database.OLEDBConnection) & ",")
            sb.Append("Flag_Deleted=" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & ",NewID=" & FormatValue(_NewID, False, True, "0") & ", Flag_Visible=" & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",")
            sb.Append("Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",Date_Changed=" & strDate_Changed)
            sb.Append(" WHERE GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection))
            _App.NetObjects.Query.InitQuery(sb.ToString)
        End If
        ' Success needs at least one affected row. It then clears HasChanges and refreshes the
        ' Sammlung combo-box dataset.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                Case Else
            End Select
            _HasChanges = False
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
            Return True
        Else
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
                Case Else
            End Select
            Return False
        End If

    End Function

    ''' <summary>
    ''' Resets the content fields to new-record defaults: Flag_Visible True, dates Nothing, and
    ''' everything else empty, zero or False. It keeps _App, both keys and the CanStore messages.
    ''' </summary>
    Private Sub ClearData()
        _Sammlung = ""
        _ExternalKey = ""
        _Bemerkung = ""
        _RefID = 0
        _ID_Owner = 0
        _Flag_Deleted = False
        _NewID = 0
        _Flag_Visible = True
        _Flag = False
        _HasChanges = False
        _Flag_Service = False
        _Date_Changed = Nothing
        _Date_Create = Nothing
        _Date_Insert = Nothing
        _Date_Service_Upload = Nothing
        _Date_Service_Download = Nothing
        _GUID_Replace = ""
        _GUID_Import = ""
    End Sub

    ''' <summary>
    ''' Stops first if CanDelete refuses. With no replacement GUID and no Force, a record that is
    ''' still in use is kept. Without a replacement, the tblDaten and tblTrash rows that refer to it
    ''' have GUID_Sammlung set to NULL. With a replacement, ReplaceGUIDSammlung moves those
    ''' references and the replacement GUID is remembered in _GUID_Replace.
    ''' </summary>
    Public Function Delete(ByVal GUID_Replace As String, ByVal Force As Boolean) As Boolean
        Dim txt As String = ""

        If CanDelete(txt) = False Then Return False

        If GUID_Empty(GUID_Replace) AndAlso Force = False Then
            If UseStatus.Sum > 0 Then
                Return False
            End If
        End If

        If GUID_Empty(GUID_Replace) Then
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET GUID_Sammlung=NULL, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection) & " WHERE GUID_Sammlung=" & FormatGUID(GUID_Sammlung, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblTrash SET GUID_Sammlung=NULL, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection) & " WHERE GUID_Sammlung=" & FormatGUID(GUID_Sammlung, Application.Database.OLEDBConnection), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
        Else
            Application.NetObjects.Functions.ReplaceGUIDSammlung(Application, _GUID_Sammlung, GUID_Replace)
            _GUID_Replace = FormatGUID_Std(GUID_Replace)
        End If

        ' UseStatus is queried again after references were moved or detached. Only when nothing
        ' remains is the record flagged deleted and hidden, through the setters so that HasChanges
        ' is raised. The row itself is never removed, and Store writes the flags.
        If UseStatus.Sum = 0 Then
            Flag_Deleted = True
            Flag_Visible = False
        End If

        ' Uses Store's default owner check, which matches the owner rule CanDelete has already
        ' passed.
        Return Store()
    End Function

#End Region

End Class
