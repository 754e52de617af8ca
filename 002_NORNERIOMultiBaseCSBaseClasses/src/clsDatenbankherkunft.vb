' Loads, checks and saves one row of tblDatenbankherkunft (a name and a remark identified by GUID
' and integer ID) through the shared connection held by the clsApplication instance. Each
' constructor, and each setter of GUID_Datenbankherkunft or ID_Datenbankherkunft, ends in
' ReadFromDatabase, which clears all data fields and then refills them from the matching row. The
' other setters change only memory and set _HasChanges. Store acts only when something changed: it
' gives a new record a GUID, runs the CanStore checks and then issues an INSERT or UPDATE keyed by
' GUID. CanStore fills the error list that LastCanStoreErrors returns.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
''' <summary>
''' Datenbankherkunft
''' </summary>
Public Class clsDatenbankherkunft

#Region "Variables"

    ''' <remarks>Zugriff auf Globals</remarks> 
    Private _App As clsApplication

    ''' <summary>
    ''' Kept in the standard format from FormatGUID_Std; empty means no GUID is known, which Store
    ''' replaces with a new one.
    ''' </summary>
    Private _GUID_DBHerkunft As String = ""
    ''' <summary>
    ''' 0 means no ID is known; Store then assigns one for a new row.
    ''' </summary>
    Private _ID_DBHerkunft As Integer = 0
    Private _DBHerkunft As String = ""
    Private _Bemerkung As String = ""

    ''' <summary>
    ''' Set by the property setters and cleared by ClearData, a successful load or a successful
    ''' Store; Store writes nothing while it is False.
    ''' </summary>
    Private _HasChanges As Boolean = False

    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    ''' <summary>
    ''' Nullable because the column may be absent or empty; it stays Nothing unless a load finds a
    ''' value.
    ''' </summary>
    Private _Date_Insert As Date?

    Private _Flag_Service As Boolean = False

    ''' <summary>
    ''' One shared list: CanStore empties and refills it on each evaluation, so LastCanStoreErrors
    ''' shows only the last check.
    ''' </summary>
    Private _CanStoreErrors As New List(Of String)

#End Region

#Region "Properties"
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Replacing the application does not reload; the next load or Store simply uses the
            ' new connection.
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Wenn diese Eigenschaft als True gesetzt wird, wurden schon Daten versendet. Also nicht mehr überschreiben!
    ''' </summary>
    Public Property Flag_Service As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(Value As Boolean)
            If _Flag_Service <> Value Then
                ' Once the flag is True and an upload year after 2000 is recorded, the flag is
                ' locked. Example: flag True with upload in 2015 makes setting False a no-op; flag
                ' True with no upload date still lets it change.
                If Me._Flag_Service = True And _Date_Service_Upload.Year > 2000 Then Return
                _HasChanges = True
                _Flag_Service = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ist die aktuelle Instanz geändert?
    ''' </summary>
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public Property Datenbankherkunft As String
        Get
            Return _DBHerkunft
        End Get
        Set(Value As String)
            ' Value must not be Nothing because Trim is called on it; a value differing only in
            ' surrounding spaces counts as no change.
            If _DBHerkunft <> Value.Trim Then
                _DBHerkunft = Value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(Value As String)
            ' Same trimming rule as Datenbankherkunft, so "x " over "x" does not mark the instance
            ' as changed.
            If _Bemerkung <> Value.Trim Then
                _Bemerkung = Value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' GUID_Datenbankherkunft aus SQLite-Datenbank
    ''' </summary>      
    Public Property GUID_Datenbankherkunft As String
        Get
            Return FormatGUID_Std(_GUID_DBHerkunft)
        End Get
        Set(Value As String)
            ' Setting the GUID drops the ID and reloads, discarding any unsaved edits; an unknown
            ' GUID leaves all data fields empty.
            _GUID_DBHerkunft = FormatGUID_Std(Value)
            _ID_DBHerkunft = 0
            ReadFromDatabase()
        End Set
    End Property

    ''' <summary>
    ''' ID_Datenbankherkunft aus SQLite-Datenbank
    ''' </summary>
    Public Property ID_Datenbankherkunft As Integer
        Get
            Return _ID_DBHerkunft
        End Get
        Set(Value As Integer)
            ' Clears the GUID so the lookup goes by ID alone; the load then takes the GUID from
            ' the row it finds.
            _ID_DBHerkunft = Value
            _GUID_DBHerkunft = ""
            ReadFromDatabase()
        End Set
    End Property


    ''' <summary>
    ''' Ist grundsätzlich immer der letzte Uploadzeitpunkt, also wenn es auch Downloads gibt, 
    ''' der Zeitpunkt direkt nach dem Download... Date_Service_Download kann als letztes Aktualisierungsdatum des Standortes herangezogen werden.
    ''' </summary>      
    Public ReadOnly Property Date_Changed As Date
        Get
            Return _Date_Changed
        End Get
    End Property

    ''' <summary>
    ''' Zeitpunkt des letzten Uploads in den Server-Datenbestand
    ''' </summary>
    Public ReadOnly Property Date_Service_Upload As Date
        Get
            Return _Date_Service_Upload
        End Get
    End Property

    ''' <summary>
    ''' Zeitpunkt des letzten Downloads aus dem Server-Datenbestand
    ''' </summary>
    Public ReadOnly Property Date_Service_Download As Date
        Get
            Return _Date_Service_Download
        End Get
    End Property

    ''' <summary>
    ''' Zeitpunkt des Einfügens in die Tabelle. Für Insert-Synchronisationen relevant.
    ''' </summary>
    Public ReadOnly Property Date_Insert As DateTime
        Get
            ' Reading .Value on an empty Nullable raises InvalidOperationException, so this works
            ' only after a load that found a Date_Insert value.
            Return _Date_Insert.Value
        End Get
    End Property

    Public ReadOnly Property Date_Create As Date
        Get
            Return _Date_Create
        End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' When both keys are given, a GUID found in the table wins and overwrites the ID; an unknown
    ''' GUID falls back to the given ID.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Datenbankherkunft As String, ID_Datenbankherkunft As Integer)
        _App = Application
        _GUID_DBHerkunft = FormatGUID_Std(GUID_Datenbankherkunft)
        _ID_DBHerkunft = ID_Datenbankherkunft
        ReadFromDatabase()
    End Sub

    Public Sub New(Application As clsApplication, GUID_Datenbankherkunft As String)
        _App = Application
        _GUID_DBHerkunft = FormatGUID_Std(GUID_Datenbankherkunft)
        _ID_DBHerkunft = 0
        ReadFromDatabase()
    End Sub

    Public Sub New(Application As clsApplication, ID_Datenbankherkunft As Integer)
        _App = Application
        _ID_DBHerkunft = ID_Datenbankherkunft
        _GUID_DBHerkunft = ""
        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Resolves the GUID to an ID if there is one, then reads the row by ID, so the ID is the key
    ''' actually queried.
    ''' </summary>
    Private Sub ReadFromDatabase()

        ' Clearing first means every early exit below leaves empty data; GUID and ID are not
        ' touched by ClearData, so the lookups can still use them.
        ClearData()

        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        If _GUID_DBHerkunft = "" And _ID_DBHerkunft = 0 Then
            Exit Sub
        End If

        If _GUID_DBHerkunft <> "" Then
            'Auf GUID_grundlage übersetzen
            Dim tmpID As Integer = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "GUID_Datenbankherkunft=" & FormatGUID(_GUID_DBHerkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

            ' Example: an unknown GUID with ID 0 ends here empty; an unknown GUID with ID 5 keeps
            ' 5 and loads that row, whose GUID then replaces the unknown one.
            If tmpID = 0 And _ID_DBHerkunft = 0 Then
                ClearData()
                Exit Sub
            ElseIf tmpID > 0 Then
                _ID_DBHerkunft = tmpID
            End If
        End If

        ' An ID with no row, or a failed query returning Nothing, ends in cleared data just like a
        ' missing key.
        Dim tmpDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenbankherkunft WHERE ID_Datenbankherkunft=" & _ID_DBHerkunft, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If tmpDS Is Nothing Then
            ClearData()
            Exit Sub
        End If

        If tmpDS.Tables(0).Rows.Count = 0 Then
            ClearData()
            Exit Sub
        End If

        Dim tmpRow As DataRow = tmpDS.Tables(0).Rows(0)


        ' Fields are written directly rather than through the setters, so loading does not count
        ' as a change.
        _GUID_DBHerkunft = FormatGUID_Std(NZ(tmpRow("GUID_Datenbankherkunft"), "").ToString)
        _ID_DBHerkunft = NZ(tmpRow("ID_Datenbankherkunft"), 0)
        _DBHerkunft = NZ(tmpRow("Datenbankherkunft"), "")
        ' Only the remark passes through RemoveInvalidChars; the name is taken as stored.
        _Bemerkung = RemoveInvalidChars(NZ(tmpRow("Bemerkung"), ""))
        ' A missing date comes back as Date's default. Date_Create and Date_Changed then fall
        ' back to the current time.
        _Date_Create = NZ(tmpDS.Tables(0).Rows(0)("Date_Create"), Nothing)
        If _Date_Create = Date.MinValue Then _Date_Create = Now
        ' Older tables without a Date_Insert column leave _Date_Insert as Nothing from ClearData.
        If tmpDS.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(tmpDS.Tables(0).Rows(0)("Date_Insert"), False)
        _Date_Changed = NZ(tmpDS.Tables(0).Rows(0)("Date_Changed"), Nothing)
        If _Date_Changed = Date.MinValue Then _Date_Changed = Now
        ' Unlike Date_Create and Date_Changed, the service dates get no current-time fallback, so
        ' a missing value stays at Date's default; the Flag_Service lock tests Year > 2000 against
        ' it.
        _Date_Service_Upload = NZ(tmpDS.Tables(0).Rows(0)("Date_Service_Upload"), Nothing)
        If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then _Date_Service_Upload = Nothing
        _Date_Service_Download = NZ(tmpDS.Tables(0).Rows(0)("Date_Service_Download"), Nothing)
        If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then _Date_Service_Download = Nothing
        ' A NULL flag becomes 0 and so False.
        _Flag_Service = NZ(tmpDS.Tables(0).Rows(0)("Flag_Service"), 0)

        _HasChanges = False

        tmpRow = Nothing
        tmpDS = Nothing

    End Sub


    Public ReadOnly Property LastCanStoreErrors As List(Of String)
        Get
            Return _CanStoreErrors
        End Get
    End Property

    ''' <summary>
    ''' Reading this property queries the database each time and rewrites LastCanStoreErrors, so
    ''' read it once per save decision.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get
            Dim tmpCanStore As Boolean = True
            _CanStoreErrors.Clear()

            ' An empty or blank name is the only check made without touching the database.
            If _DBHerkunft.Trim = "" Then
                tmpCanStore = False
                _CanStoreErrors.Add("Es wurde keine Datenbankherkunft angegeben.")
            Else
                ' No row with this GUID means a new record, so any existing row with the same
                ' trimmed name blocks it.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "GUID_Datenbankherkunft=" & FormatGUID(_GUID_DBHerkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    Select Case _App.Database.DBMS
                        ' Oracle and PostgreSQL compare the names through UPPER to get a
                        ' case-insensitive match; other systems compare the trimmed text directly
                        ' and leave case handling to the database.
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "LTRIM(RTRIM(UPPER(Datenbankherkunft)))=UPPER(" & FormatValue(_DBHerkunft.Trim, True, True, "", _App.Database.DBMS, False, False, False) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                tmpCanStore = False
                                _CanStoreErrors.Add("Die angegebene Datenbankherkunft ist bereits vorhanden.")
                            End If
                        Case Else
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "LTRIM(RTRIM(Datenbankherkunft))=" & FormatValue(_DBHerkunft.Trim, True, True, "", _App.Database.DBMS, False, False, False), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                tmpCanStore = False
                                _CanStoreErrors.Add("Die angegebene Datenbankherkunft ist bereits vorhanden.")
                            End If
                    End Select
                Else
                    ' For an existing record the stored name is fetched so the duplicate check
                    ' runs only when the name actually changed.
                    Dim tmpOldDBHerkunft As String = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Datenbankherkunft", "tblDatenbankherkunft", "GUID_Datenbankherkunft=" & FormatGUID(_GUID_DBHerkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString.Trim
                    'existierender Datensatz, aber schon eine Datenbankherkunft übernommen -> das heißt, es könnte eine Änderung auftreten. Ist die Datenbankherkunft anders? Dann schauen, ob nicht die neu eingefügte schon vorhanden ist.
                    If tmpOldDBHerkunft.ToLower <> _DBHerkunft.Trim.ToLower Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                ' Example: renaming "Labor" to "LABOR" skips this block because
                                ' the lowercase forms are equal; renaming it to "Archiv" is
                                ' refused if another row already holds "Archiv".
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "LTRIM(RTRIM(UPPER(Datenbankherkunft)))=UPPER(" & FormatValue(_DBHerkunft.Trim, True, True, "", _App.Database.DBMS, False, False, False) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                    tmpCanStore = False
                                    _CanStoreErrors.Add("Die angegebene Datenbankherkunft ist bereits vorhanden.")
                                End If
                            Case Else
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "LTRIM(RTRIM(Datenbankherkunft))=" & FormatValue(_DBHerkunft.Trim, True, True, "", _App.Database.DBMS, False, False, False), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                    tmpCanStore = False
                                    _CanStoreErrors.Add("Die angegebene Datenbankherkunft ist bereits vorhanden.")
                                End If
                        End Select
                    End If
                End If
            End If

            Return tmpCanStore
        End Get
    End Property

    ''' <summary>
    ''' Returns True both after a successful write and when nothing changed, False when there is no
    ''' connection, when CanStore fails or when no row was affected.
    ''' </summary>
    Public Function Store() As Boolean
        Dim strSQL As New System.Text.StringBuilder

        If _App.Database.OLEDBConnection Is Nothing Then
            _CanStoreErrors.Clear()
            Return False
        End If

        ' Nothing changed means no database access and no validation at all.
        If _HasChanges = False Then Return True

        'Wenn es keine ID oder GUID gibt, eine neue GUID erstellen
        If _GUID_DBHerkunft = "" Then _GUID_DBHerkunft = FormatGUID_Std(Guid.NewGuid.ToString)

        ' The GUID must exist before this call because CanStore looks the record up by GUID to
        ' tell insert from update.
        If CanStore = False Then Return False

        Dim DateNow As String = FormatDate(Now, _App.Database.OLEDBConnection, False)

        Dim DBBemerkung As String = _Bemerkung.Trim

        Select Case _App.Database.DBMS
            Case eDBMS.eOracle
                ' Called once here before anything is queued and again after a successful
                ' statement.
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                ' Oracle text over 4000 characters is queued whole through OracleUpdateCLOB_Add
                ' and cut for the main statement; example: a 5000-character remark puts its first
                ' 4000 characters into the SQL.
                If DBBemerkung.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblDatenbankherkunft", "Bemerkung", DBBemerkung, "GUID_Datenbankherkunft" & "=" & FormatGUID(_GUID_DBHerkunft, _App.Database.OLEDBConnection, ",", True))
                    DBBemerkung = DBBemerkung.Substring(0, 4000)
                End If
        End Select

        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "GUID_Datenbankherkunft=" & FormatGUID(_GUID_DBHerkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            If _ID_DBHerkunft = 0 Then
                ' A new ID is one above the current maximum, e.g. highest 7 gives 8; a nonzero ID
                ' loaded earlier is kept as is.
                _ID_DBHerkunft = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Datenbankherkunft", "tblDatenbankherkunft", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1
            End If
            strSQL.Append("INSERT INTO tblDatenbankherkunft (")
            strSQL.Append("GUID_Datenbankherkunft,ID_Datenbankherkunft,Datenbankherkunft,Bemerkung,")
            strSQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            strSQL.Append(") VALUES (")
            strSQL.Append(FormatGUID(_GUID_DBHerkunft, _App.Database.OLEDBConnection, ",", True) & "," & _ID_DBHerkunft & "," & FormatValue(_DBHerkunft, True) & "," & FormatValue(DBBemerkung, True) & ",")
            ' One timestamp fills creation, insert and change dates, so a new row starts with all
            ' three equal.
            strSQL.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & DateNow & "," & DateNow & "," & DateNow)
            strSQL.Append(")")
            _App.NetObjects.Query.InitQuery(strSQL.ToString())
        Else
            ' An update keeps Date_Create and Date_Insert and rewrites only Date_Changed; the
            ' in-memory dates still hold their loaded values until the next load.
            strSQL.Append("UPDATE tblDatenbankherkunft SET ")
            strSQL.Append("ID_Datenbankherkunft=" & _ID_DBHerkunft & ",Datenbankherkunft=" & FormatValue(_DBHerkunft, True) & ",")
            strSQL.Append("Bemerkung=" & FormatValue(DBBemerkung, True) & ",")
            strSQL.Append("Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",Date_Changed=" & DateNow)
            strSQL.Append(" WHERE GUID_Datenbankherkunft=" & FormatGUID(_GUID_DBHerkunft, _App.Database.OLEDBConnection, ",", True))
            _App.NetObjects.Query.InitQuery(strSQL.ToString())
        End If

        ' Only a statement that affects at least one row clears _HasChanges, so after a failure
        ' the same edits can be stored again.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            _HasChanges = False
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select
            Return True
        Else
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    ' On failure the queued Oracle text is dropped so it cannot be written with a
                    ' later save.
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Return False
        End If

    End Function

    ''' <summary>
    ''' Resets content, dates and flags but leaves GUID and ID, which identify what ReadFromDatabase
    ''' is trying to load.
    ''' </summary>
    Private Sub ClearData()

        _DBHerkunft = ""
        _Bemerkung = ""

        _HasChanges = False

        _Date_Changed = Nothing
        _Date_Create = Nothing
        _Date_Insert = Nothing

        _Date_Service_Download = Nothing
        _Date_Service_Upload = Nothing
        _Flag_Service = False
    End Sub

#End Region


End Class
