' Holds one row of tblImporte in memory and manages the records that row owns across many other
' tables. Constructors and the key setters load the row through ReadFromDatabase; the other
' setters only set _HasChanges, and Store writes the row back with an INSERT or an UPDATE chosen
' by whether the GUID already exists. CountChildItems and Delete use the same GUID_Import-based
' filters, so Delete can count, remove child rows, count again, and remove the import row only
' when the count is zero. The GetGUIDs_* functions gather the deduplicated keys of related records
' that Delete checks for removal afterwards.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports System.Text

''' <summary>
''' State splits into the two keys (_GUID_Import, _ID_Import), which ClearData never resets, and the
''' data fields, which ClearData resets and ReadFromDatabase refills. Every setter that changes a
''' data field sets _HasChanges, and Store only writes while that flag is True.
''' </summary>
Public Class clsImport

    ''' <summary>
    ''' The application context used for every database call, the current user, options and progress
    ''' UI; it must be set before any property or method that touches the database is used.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Stored as raw text and normalised only when read or written, so the public getter and the
    ''' SQL literal can differ from this field's own text.
    ''' </summary>
    Private _GUID_Import As String = ""
    ''' <summary>
    ''' Numeric key of the row; Store assigns a new one on INSERT and it is never changed by UPDATE.
    ''' </summary>
    Private _ID_Import As Integer = 0
    ''' <summary>
    ''' Starts as 0, the value ClearData also sets through Nothing, whether or not eImportTypes
    ''' names that value.
    ''' </summary>
    Private _ID_Importtyp As eImportTypes = 0
    Private _DateFile As Date? = Nothing
    Private _DateImport As Date? = Nothing
    Private _FileName As String = ""
    Private _GUID_User As String = ""
    Private _GUID_Beobachter As String = ""
    Private _Flag_Commit As Boolean = False
    Private _Aktenzeichen As String = ""
    Private _ID_Vorgang As Integer = 0
    ''' <summary>
    ''' Non-nullable dates: an unset value is Date.MinValue, and ReadFromDatabase replaces a missing
    ''' create or change date with the current time.
    ''' </summary>
    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    ''' <summary>
    ''' Nullable because the Date_Insert column may not exist in tblImporte; it is only filled when
    ''' the loaded table has that column.
    ''' </summary>
    Private _Date_Insert As Date?
    Private _Flag_Service As Boolean = False
    ''' <summary>
    ''' Dirty flag: set by setters whose comparison finds a new value, cleared by ClearData, by a
    ''' successful load, and by a Store that affects at least one row.
    ''' </summary>
    Private _HasChanges As Boolean = False
    ''' <summary>
    ''' When the constructor supplies a connection, it and its transaction replace the application's
    ''' shared ones for the queries that go through Connection and Transaction.
    ''' </summary>
    Private _Connection As Object = Nothing
    Private _Transaction As Object = Nothing

    ''# Properties
    Public ReadOnly Property CountChildItems_Daten() As Integer
        Get
            ' Counts only the tblDaten rows of this import, where CountChildItems also adds many
            ' related tables.
            Return CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDaten", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True))
        End Get
    End Property

    ''' <summary>
    ''' Sums 24 separate DCount calls, each a full query, so reading this property is costly; Delete
    ''' reads it twice, before and after removing child rows.
    ''' </summary>
    Public ReadOnly Property CountChildItems() As Integer
        Get
            ' Example: 10 tblDaten rows with 3 tblDetails rows each and 2 tblGeometrie places give
            ' at least 10 + 30 + 2 = 42.
            Dim intCount As Integer

            ' Tables that carry GUID_Import themselves are filtered directly; the rest are reached
            ' through subqueries on tblDaten, tblAufnahme or tblGeometrie.
            intCount = CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDaten", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblTrash", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblFFHBewertung", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblFFHLRTBewertung", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True))
            ' Rows keyed by GUID_Daten are counted through the set of tblDaten records of this
            ' import, so they only count while those tblDaten rows still exist.
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDatenZusatz", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDetails", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDatenAnzahl", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDatenGeometrie", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDatenLog", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblDatenRegionen", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            ' Recording rows and their details are linked through tblAufnahme.GUID_Import, not
            ' through tblDaten.
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblAufnahme", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblAufnahmeDetails", "GUID_Aufnahme IN (SELECT GUID_Aufnahme FROM tblAufnahme WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblRingnummerHistory", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblLiteraturMapping", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblRingnummerAlias", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            ' Counts every nest link of any nest that at least one record of this import points
            ' to, which can include links made by records of other imports.
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblNestverweise", "GUID_Nest IN (SELECT DISTINCT GUID_Nest FROM tblNestverweise INNER JOIN tblDaten ON tblNestverweise.GUID_Daten=tblDaten.GUID_Daten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblKorrekturInformationen", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            ' tblLockStatus holds its key in GUID_Item, matched here against the GUID_Daten values
            ' of this import.
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblLockStatus", "GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblMonitoringDaten", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            ' Places are counted through the GUID_Ort values of non-deleted tblGeometrie rows of
            ' this import, which also counts those tblGeometrie rows themselves.
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrie", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrieDetails", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrieGeometrie", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrieJournal", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrieOrtstypen", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrieRegionMapping", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrieShapeData", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))
            intCount = intCount + CInt(_App.NetObjects.Access.DCount(Connection, "*", "tblGeometrieTimeLine", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Database.CommandTimeOut, Transaction, True))

            ' Zero only when none of the counted tables holds a row for this import; Delete relies
            ' on this to decide whether tblImporte may be removed.
            Return intCount
        End Get
    End Property


    ''' <summary>
    ''' Picks the connection given to the constructor, or else the application's shared OLEDB
    ''' connection at the time of the call.
    ''' </summary>
    Private ReadOnly Property Connection() As Object
        Get
            If _Connection IsNot Nothing Then Return _Connection
            Return _App.Database.OLEDBConnection
        End Get
    End Property

    ''' <summary>
    ''' Tied to _Connection, not to _Transaction: with an own connection and a Nothing transaction
    ''' this returns Nothing instead of the shared transaction.
    ''' </summary>
    Private ReadOnly Property Transaction() As Object
        Get
            If _Connection IsNot Nothing Then Return _Transaction
            Return _App.Database.OLEDBTransaction
        End Get
    End Property

    Public Property ID_Import() As Integer
        Get
            Return _ID_Import
        End Get
        Set(ByVal Value As Integer)
            ' Setting the same ID again does nothing, so no reload and no loss of unsaved edits.
            If Is_Equal(Value, _ID_Import) Then Exit Property

            ' The GUID is cleared first so ReadFromDatabase looks the row up by ID alone instead
            ' of by a stale GUID.
            _GUID_Import = ""
            _ID_Import = Value
            ReadFromDatabase()
        End Set
    End Property

    Public Property GUID_Import() As String
        Get
            ' Callers always see the standard GUID format, whatever form was stored in the field.
            Return _GUID_Import.FormatGUID_Std
        End Get
        Set(ByVal Value As String)
            ' Comparison goes through GUID_Equal, so another textual form of the current GUID does
            ' not trigger a reload.
            If GUID_Equal(Value, _GUID_Import) Then Exit Property

            ' The ID is zeroed so ReadFromDatabase must resolve it from the GUID; if the GUID is
            ' not found, the object stays empty but keeps this GUID.
            _GUID_Import = Value
            _ID_Import = 0
            ReadFromDatabase()
        End Set
    End Property

    Public Property GUID_User() As String
        Get
            Return _GUID_User.FormatGUID_Std
        End Get
        Set(ByVal Value As String)
            ' Any different GUID, including an empty one, marks the object dirty; Store later
            ' replaces an empty user GUID with the current user's.
            If GUID_Equal(Value, _GUID_User) Then Exit Property

            _GUID_User = Value
            _HasChanges = True
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' Truncation to 255 characters happens before the comparison, so 300 characters whose
            ' first 255 match the current name cause no change; Value must not be Nothing because
            ' .Length is read.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)
            If Is_Equal(Value, _FileName) Then Exit Property

            _HasChanges = True
            _FileName = Value
        End Set
    End Property

    Public Property Aktenzeichen() As String
        Get
            Return _Aktenzeichen
        End Get
        Set(ByVal Value As String)
            ' Same 255-character truncation and comparison order as FileName; Value must not be
            ' Nothing.
            If Value.Length > 255 Then Value = Value.Substring(0, 255)
            If Is_Equal(Value, _Aktenzeichen) Then Exit Property

            _HasChanges = True
            _Aktenzeichen = Value
        End Set
    End Property

    Public Property ID_Importtyp() As eImportTypes
        Get
            Return _ID_Importtyp
        End Get
        Set(ByVal Value As eImportTypes)
            ' Compared as integers so the enum values go through the same Is_Equal overload as
            ' other integer fields.
            If Is_Equal(CInt(Value), CInt(_ID_Importtyp)) Then Exit Property

            _HasChanges = True
            _ID_Importtyp = Value
        End Set
    End Property

    Public Property ID_Vorgang() As Integer
        Get
            Return _ID_Vorgang
        End Get
        Set(ByVal Value As Integer)
            If Is_Equal(Value, _ID_Vorgang) Then Exit Property

            _HasChanges = True
            _ID_Vorgang = Value
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Swaps the context without reloading; queries that follow use the new context's
            ' database and user.
            _App = value
        End Set
    End Property

    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public Property GUID_Beobachter() As String
        Get
            Return _GUID_Beobachter.FormatGUID_Std
        End Get
        Set(ByVal Value As String)
            If GUID_Equal(Value, _GUID_Beobachter) Then Exit Property

            _GUID_Beobachter = Value
            _HasChanges = True
        End Set
    End Property

    Public Property DateImport() As Date?
        Get
            Return _DateImport
        End Get
        Set(ByVal Value As Date?)
            ' A null date replaced by a null date is ignored; from null to a value always marks a
            ' change, and from a value the decision rests on Is_Equal.
            If _DateImport.HasValue = False Then
                'Not set (null)
                If Not Value.HasValue Then Exit Property

                _HasChanges = True
                _DateImport = Value
            Else
                'Has value
                If Not Is_Equal(Value, _DateImport) Then
                    _HasChanges = True
                    _DateImport = Value
                End If
            End If
        End Set
    End Property

    Public Property DateFile() As Date?
        Get
            Return _DateFile
        End Get
        Set(ByVal Value As Date?)
            ' Same null and value handling as DateImport; Store writes whatever this holds, null
            ' included, while DateImport is defaulted to now.
            If _DateFile.HasValue = False Then
                'Not set (null)
                If Not Value.HasValue Then Exit Property

                _HasChanges = True
                _DateFile = Value
            Else
                'Has value
                If Not Is_Equal(Value, _DateFile) Then
                    _HasChanges = True
                    _DateFile = Value
                End If
            End If
        End Set
    End Property

    Public Property Flag_Commit() As Boolean
        Get
            Return _Flag_Commit
        End Get
        Set(ByVal Value As Boolean)
            ' Compares through the property getter, which returns the field, so only an actual
            ' change marks the object dirty.
            If Flag_Commit = Value Then Exit Property

            _HasChanges = True
            _Flag_Commit = Value
        End Set
    End Property

    Public Property Flag_Service() As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(ByVal Value As Boolean)
            If Flag_Service = Value Then Exit Property
            ' Once the flag is True and the upload date's year is above 2000, it can no longer be
            ' changed: with True and an upload dated 2015 both False and True are refused; with an
            ' upload at Date.MinValue (year 1) the change is allowed.
            If _Flag_Service And _Date_Service_Upload.Year > 2000 Then Exit Property

            _HasChanges = True
            _Flag_Service = Value
        End Set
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
    ''' Reading .Value of a Date? throws when it holds no value, so this may only be read after a
    ''' load from a table that has a Date_Insert column with a value.
    ''' </summary>
    Public ReadOnly Property Date_Insert() As Date
        Get
            ' Store never refreshes this field, so after an INSERT it keeps whatever it held
            ' before.
            Return _Date_Insert.Value
        End Get
    End Property


    ''' <summary>
    ''' The only constructor that sets _Connection and _Transaction; it loads nothing, so the caller
    ''' sets ID_Import or GUID_Import afterwards to read a row through that connection.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal Connection As Object, ByVal Transaction As Object)
        _App = Application
        _Connection = Connection
        _Transaction = Transaction

        ClearData()
    End Sub

    ''' <summary>
    ''' Creates an empty import that uses the shared connection; assigning fields and calling Store
    ''' inserts a new row.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application

        ClearData()
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Import As String)
        _App = Application

        ' Goes through the property setter so the lookup and load in ReadFromDatabase run at once.
        Me.GUID_Import = GUID_Import.FormatGUID_Std
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal ID_Import As Integer)
        _App = Application

        ' Loads through the ID_Import setter; when the value matches the initial 0 according to
        ' Is_Equal, the setter exits and nothing is read.
        Me.ID_Import = ID_Import
    End Sub

    Private Sub ReadFromDatabase()
        Dim dataset As DataSet
        Dim datarow As DataRow

        ' Resets the data fields but keeps both keys, which the lookups below need.
        ClearData()

        ' Without any connection nothing is loaded and the fields stay cleared.
        If Connection Is Nothing Then Exit Sub
        If _GUID_Import = "" And _ID_Import = 0 Then Exit Sub

        If _GUID_Import <> "" Then
            ' Resolves the numeric ID from the GUID; NZ turns a missing row into 0.
            Dim intHelp As Integer = CInt(NZ(_App.NetObjects.Access.DLookup(Connection, "ID_Import", "tblImporte", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True), 0))
            ' Not found and no ID to fall back on: the object stays empty, though _GUID_Import
            ' keeps the requested value for a later Store.
            If intHelp = 0 And _ID_Import = 0 Then
                'Parameter nicht erfolgreich
                ClearData()
                Exit Sub
            ElseIf intHelp > 0 Then
                _ID_Import = intHelp
            End If
        End If

        ' The row is always read by numeric ID, whether the caller supplied a GUID or an ID.
        dataset = _App.NetObjects.Access.GetDataSet(Connection, "SELECT * FROM tblImporte WHERE ID_Import=" & _ID_Import, _App.Database.CommandTimeOut, False, Transaction, True, 0)

        If dataset Is Nothing Then
            ClearData()
        ElseIf dataset.Tables(0).Rows.Count = 0 Then
            'no informations
            ClearData()
        Else
            datarow = dataset.Tables(0).Rows(0)

            ' NZ gives an empty string for a null column, which then goes through the standard
            ' GUID formatting.
            _GUID_Import = CType(NZ(datarow("GUID_Import"), ""), Object).ToString.FormatGUID_Std
            _ID_Import = CInt(NZ(datarow("ID_Import"), 0))
            _ID_Vorgang = CInt(NZ(datarow("ID_Vorgang"), 0))
            ' The integer from the column is stored as an eImportTypes value without checking that
            ' the enum defines it.
            _ID_Importtyp = CInt(NZ(datarow("ID_Importtyp"), 0))
            _DateFile = DBValueToNullableDate(dataset.Tables(0).Rows(0).Item("DateFile"), True)
            _DateImport = DBValueToNullableDate(dataset.Tables(0).Rows(0).Item("DateImport"), True)
            _FileName = CStr(NZ(datarow("FileName"), ""))
            _Aktenzeichen = CStr(NZ(datarow("Aktenzeichen"), ""))
            _GUID_User = CType(NZ(datarow("GUID_User"), ""), Object).ToString.FormatGUID_Std
            _GUID_Beobachter = CType(NZ(datarow("GUID_Beobachter"), ""), Object).ToString.FormatGUID_Std
            _Flag_Commit = CBool(NZ(datarow("Flag_Commit"), 0))
            ' CDate of Nothing gives Date.MinValue, which the next line replaces with the current
            ' time, so Date_Create is never MinValue after a successful load.
            _Date_Create = CDate(NZ(dataset.Tables(0).Rows(0).Item("Date_Create"), Nothing))
            If _Date_Create = Date.MinValue Then _Date_Create = Now
            ' Checks for the column first so older table layouts without Date_Insert still load;
            ' the field then stays Nothing.
            If dataset.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(datarow("Date_Insert"), False)
            _Date_Changed = CDate(NZ(dataset.Tables(0).Rows(0).Item("Date_Changed"), Nothing))
            If _Date_Changed = Date.MinValue Then _Date_Changed = Now
            ' A null upload or download date becomes Date.MinValue, whose year 1 lets Flag_Service
            ' change again.
            _Date_Service_Upload = CDate(NZ(dataset.Tables(0).Rows(0).Item("Date_Service_Upload"), Nothing))
            If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then _Date_Service_Upload = Nothing
            _Date_Service_Download = CDate(NZ(dataset.Tables(0).Rows(0).Item("Date_Service_Download"), Nothing))
            If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then _Date_Service_Download = Nothing
            _Flag_Service = CBool(NZ(datarow("Flag_Service"), 0))

            ' The setters were bypassed above, but cleared here anyway so a fresh load never
            ' counts as an edit.
            _HasChanges = False

            datarow = Nothing
        End If
    End Sub

    Public Sub [Store]()
        Dim strSQL As New StringBuilder
        Dim strDate As String

        ' Without a connection, or without changes since the last load or store, Store does
        ' nothing and issues no query.
        If Connection Is Nothing Then Exit Sub
        If Me._HasChanges = False Then Exit Sub

        ' generate new GUID, if missing
        If _GUID_Import = "" Then _GUID_Import = System.Guid.NewGuid.ToString.FormatGUID_Std

        ' An import with no user set is written with the current application user.
        If _GUID_User = "" Then _GUID_User = _App.User.GUID_User

        ' One timestamp string serves for all date columns Store writes, so Date_Create,
        ' Date_Insert and Date_Changed of a new row are equal.
        strDate = Now.FormatDate(Connection, False)

        ' DateImport is defaulted to now and the field itself is updated, so it keeps that value
        ' after Store.
        If _DateImport.HasValue = False Then _DateImport = Now

        'In der Datenbank vorhanden?
        If _App.NetObjects.Access.DCount(Connection, "*", "tblImporte", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Database.CommandTimeOut, Transaction, True) = 0 Then
            'Nicht in der Datenbank
            _ID_Import = CInt(_App.NetObjects.Access.DMax(Connection, "ID_Import", "tblImporte", "", _App.Database.CommandTimeOut, Transaction, True) + 1)

            ' Reaching this INSERT means no row with this GUID exists yet; the new ID is the
            ' largest ID_Import in the table plus one, for example 42 when the largest is 41,
            ' found by a separate DMax before the write.
            strSQL.Append("INSERT INTO tblImporte (")
            strSQL.Append("GUID_Import,ID_Import,ID_Importtyp,")
            strSQL.Append("DateImport,DateFile,FileName,")
            strSQL.Append("ID_Vorgang,Aktenzeichen,")
            strSQL.Append("GUID_User,GUID_Beobachter,Flag_Commit,")
            strSQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            strSQL.Append(") VALUES (")

            ' Values are built into the SQL text through the Format* helpers, so column order here
            ' must match the list above one for one.
            strSQL.Append(_GUID_Import.FormatGUID(Connection, ",", True) & "," & _ID_Import.FormatValue(False, True, "0") & "," & CInt(_ID_Importtyp).FormatValue(False, True, "0") & ",")
            strSQL.Append(_DateImport.FormatDate(Connection, False) & "," & _DateFile.FormatDate(Connection, False) & "," & _FileName.FormatValue(True, True, "") & ",")
            strSQL.Append(_ID_Vorgang.FormatValue(False, True, "0") & "," & _Aktenzeichen.FormatValue(True, True, "") & ",")

            strSQL.Append(_GUID_User.FormatGUID(Connection, ",", True) & "," & _GUID_Beobachter.FormatGUID(Connection, ",", True) & "," & _Flag_Commit.FormatBoolean(Connection) & ",")

            ' The three trailing strDate entries fill Date_Create, Date_Insert and Date_Changed.
            strSQL.Append(_Flag_Service.FormatBoolean(Connection) & "," & strDate & "," & strDate & "," & strDate)
            strSQL.Append(")")

            ' InitQuery only loads the statement into the shared query object; the execute call at
            ' the end of Store runs it.
            _App.NetObjects.Query.InitQuery(strSQL.ToString)
        Else
            'Bereits in der Datenbank
            strSQL.Append("UPDATE tblImporte SET ")

            ' The UPDATE leaves ID_Import, Date_Create and Date_Insert unchanged and sets
            ' Date_Changed to now.
            strSQL.Append("DateImport=" & _DateImport.FormatDate(Connection, False) & ",DateFile=" & _DateFile.FormatDate(Connection, False) & ",FileName=" & _FileName.FormatValue(True, True, "") & ",")
            strSQL.Append("GUID_User=" & _GUID_User.FormatGUID(Connection, ",", True) & ",GUID_Beobachter=" & _GUID_Beobachter.FormatGUID(Connection, ",", True) & ",")
            strSQL.Append("Flag_Commit=" & _Flag_Commit.FormatBoolean(Connection) & ",Flag_Service=" & _Flag_Service.FormatBoolean(Connection) & ",")
            strSQL.Append("Date_Changed=" & strDate & ",ID_Vorgang=" & _ID_Vorgang.FormatValue(False, True, "0") & ",Aktenzeichen=" & _Aktenzeichen.FormatValue(True, True, "") & ",ID_Importtyp=" & CInt(_ID_Importtyp).FormatValue(False, True, "0"))

            ' The row is matched by GUID, the same key as the existence check above.
            strSQL.Append(" WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True))

            _App.NetObjects.Query.InitQuery(strSQL.ToString)
        End If

        ' The dirty flag is kept when no row is affected, so a later Store tries again.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then _HasChanges = False
    End Sub

    ''' <summary>
    ''' Does not touch _GUID_Import, _ID_Import, _Connection or _Transaction; callers that want to
    ''' drop the key change it through the key properties.
    ''' </summary>
    Private Sub ClearData()
        _DateFile = Nothing
        _DateImport = Nothing
        _GUID_User = ""
        _GUID_Beobachter = ""
        _FileName = ""
        _Aktenzeichen = ""
        _ID_Vorgang = 0
        ' Nothing converts to the enum's zero value here.
        _ID_Importtyp = Nothing
        _Flag_Commit = False
        _Date_Changed = Nothing
        _Date_Create = Nothing
        _Date_Insert = Nothing
        _Date_Service_Download = Nothing
        _Date_Service_Upload = Nothing
        _Flag_Service = False
        _HasChanges = False
    End Sub

    ''' <summary>
    ''' Reads through the application's shared database and connection even when this instance was
    ''' given its own connection.
    ''' </summary>
    Public Function GetGUIDs_Beobachter() As List(Of String)
        Dim strSQL As New StringBuilder
        Dim datarow As DataRow

        Dim strGUID_Item As String
        Dim lstItems As New List(Of String)

        strSQL.Append("SELECT tblBeobachter.GUID_Beobachter AS GUID_Beobachter ")
        strSQL.Append("FROM tblBeobachter ")
        ' Uses the public GUID_Import, the standardised form of the stored key.
        strSQL.Append("WHERE tblBeobachter.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True))

        Dim dataset As DataSet = _App.Database.GetDataset(strSQL.ToString)


        For Each datarow In dataset.Tables(0).Rows
            ' Rows whose value is null, or which GUID_Empty reports as empty, are skipped before
            ' formatting.
            If NZ(datarow.Item("GUID_Beobachter"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Beobachter"), "").ToString.FormatGUID_Std

            ' Duplicates are compared after FormatGUID_Std, so two textual forms that normalise
            ' the same are added once.
            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        Return lstItems
    End Function

    ''' <summary>
    ''' Same pattern as GetGUIDs_Beobachter, applied to tblAtlas.GUID_Atlas.
    ''' </summary>
    Public Function GetGUIDs_Atlas() As List(Of String)
        Dim strSQL As New StringBuilder
        Dim datarow As DataRow

        Dim strGUID_Item As String
        Dim lstItems As New List(Of String)

        strSQL.Append("SELECT tblAtlas.GUID_Atlas AS GUID_Atlas ")
        strSQL.Append("FROM tblAtlas ")
        strSQL.Append("WHERE tblAtlas.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True))

        Dim dataset As DataSet = _App.Database.GetDataset(strSQL.ToString)


        For Each datarow In dataset.Tables(0).Rows
            If NZ(datarow.Item("GUID_Atlas"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Atlas"), "").ToString.FormatGUID_Std

            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        Return lstItems
    End Function

    ''' <summary>
    ''' Same pattern, applied to tblSammlung.GUID_Sammlung.
    ''' </summary>
    Public Function GetGUIDs_Sammlung() As List(Of String)
        Dim strSQL As StringBuilder
        Dim dataset As DataSet
        Dim datarow As DataRow

        Dim strGUID_Item As String
        Dim lstItems As New List(Of String)

        strSQL = New StringBuilder
        strSQL.Append("SELECT tblSammlung.GUID_Sammlung AS GUID_Sammlung ")
        strSQL.Append("FROM tblSammlung ")
        strSQL.Append("WHERE tblSammlung.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True))

        dataset = _App.Database.GetDataset(strSQL.ToString)

        For Each datarow In dataset.Tables(0).Rows
            If NZ(datarow.Item("GUID_Sammlung"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Sammlung"), "").ToString.FormatGUID_Std

            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        Return lstItems
    End Function

    ''' <summary>
    ''' Same pattern, applied to tblHerkunft.GUID_Herkunft.
    ''' </summary>
    Public Function GetGUIDs_Herkunft() As List(Of String)
        Dim strSQL As StringBuilder
        Dim dataset As DataSet
        Dim datarow As DataRow

        Dim strGUID_Item As String
        Dim lstItems As New List(Of String)

        strSQL = New StringBuilder
        strSQL.Append("SELECT tblHerkunft.GUID_Herkunft AS GUID_Herkunft ")
        strSQL.Append("FROM tblHerkunft ")
        strSQL.Append("WHERE tblHerkunft.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True))

        dataset = _App.Database.GetDataset(strSQL.ToString)

        For Each datarow In dataset.Tables(0).Rows
            If NZ(datarow.Item("GUID_Herkunft"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Herkunft"), "").ToString.FormatGUID_Std

            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        Return lstItems
    End Function

    ''' <summary>
    ''' Unlike the other lists, places marked with Flag_Deleted are left out.
    ''' </summary>
    Public Function GetGUIDs_Orte() As List(Of String)
        Dim strSQL As StringBuilder
        Dim dataset As DataSet
        Dim datarow As DataRow

        Dim strGUID_Item As String
        Dim lstItems As New List(Of String)

        strSQL = New StringBuilder
        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort ")
        strSQL.Append("FROM tblGeometrie ")
        strSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True))

        dataset = _App.Database.GetDataset(strSQL.ToString)

        For Each datarow In dataset.Tables(0).Rows
            If NZ(datarow.Item("GUID_Ort"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Ort"), "").ToString.FormatGUID_Std

            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        Return lstItems
    End Function

    ''' <summary>
    ''' Returns the deduplicated GUID_Daten values of this import; Delete itself does not call it.
    ''' </summary>
    Public Function GetGUIDs_Daten() As List(Of String)
        Dim strSQL As StringBuilder
        Dim dataset As DataSet
        Dim datarow As DataRow

        Dim strGUID_Item As String
        Dim lstItems As New List(Of String)

        strSQL = New StringBuilder
        strSQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten ")
        strSQL.Append("FROM tblDaten ")
        strSQL.Append("WHERE tblDaten.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True))

        dataset = _App.Database.GetDataset(strSQL.ToString)

        For Each datarow In dataset.Tables(0).Rows
            If NZ(datarow.Item("GUID_Daten"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Daten"), "").ToString.FormatGUID_Std

            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        Return lstItems
    End Function

    ''' <summary>
    ''' Gathers the ring GUIDs of this import's records with two queries and merges them into one
    ''' deduplicated list.
    ''' </summary>
    Public Function GetGUIDs_Ring_Beringung() As List(Of String)
        Dim strSQL As StringBuilder
        Dim dataset As DataSet
        Dim datarow As DataRow

        Dim strGUID_Item As String
        Dim lstItems As New List(Of String)

        strSQL = New StringBuilder
        strSQL.Append("SELECT tblRinge.GUID_Ring AS GUID_Ring ")
        strSQL.Append("FROM tblDaten ")
        strSQL.Append("LEFT OUTER JOIN tblRingserien ON tblDaten.Ringserie = tblRingserien.Ringserie ")
        strSQL.Append("LEFT OUTER JOIN tblRinge ON tblDaten.Ringnummer = tblRinge.Ringnummer AND tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie ")
        ' Only rows of the home Zentralen and with ID_FundTyp 540 qualify; the LEFT joins give a
        ' null GUID_Ring when no ring matches both number and series, and the loop drops those.
        strSQL.Append("WHERE tblDaten.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True) & " AND tblDaten.Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.HomeZentraleInSQL & ") AND tblDaten.ID_FundTyp IN (" & 540 & ")")

        dataset = _App.Database.GetDataset(strSQL.ToString)

        For Each datarow In dataset.Tables(0).Rows
            If NZ(datarow.Item("GUID_Ring"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Ring"), "").ToString.FormatGUID_Std

            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        'Beringungsnummer über den Alias Markierung/Beringung suchen
        strSQL.Clear()
        strSQL.Append("SELECT tblRinge.GUID_Ring AS GUID_Ring ")
        strSQL.Append("FROM tblDaten ")
        ' The second query reaches rings through tblRingnummerAlias entries of alias types 525 and
        ' 524, matching the alias series and number instead of the record's own.
        strSQL.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten = tblRingnummerAlias.GUID_Daten AND tblRingnummerAlias.ID_AliasTyp IN (" & 525 & "," & 524 & ") ")
        strSQL.Append("LEFT OUTER JOIN tblRingserien ON tblRingnummerAlias.Alias_Ringserie = tblRingserien.Ringserie ")
        strSQL.Append("LEFT OUTER JOIN tblRinge ON tblRingnummerAlias.Alias_Ringnummer = tblRinge.Ringnummer AND tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie ")
        ' Drops records with no alias row, which the LEFT join would otherwise bring back with
        ' null columns.
        strSQL.Append("WHERE tblDaten.GUID_Import=" & GUID_Import.FormatGUID(_App.Database.OLEDBConnection, ",", True) & " AND tblDaten.Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.HomeZentraleInSQL & ") AND tblDaten.ID_FundTyp IN (" & 540 & ") AND NOT GUID_RingnummerAlias IS NULL")

        dataset = _App.Database.GetDataset(strSQL.ToString)

        For Each datarow In dataset.Tables(0).Rows
            If NZ(datarow.Item("GUID_Ring"), "").ToString.GUID_Empty Then Continue For

            strGUID_Item = NZ(datarow.Item("GUID_Ring"), "").ToString.FormatGUID_Std

            ' Rings already found by the first query are not added twice.
            If lstItems.Contains(strGUID_Item) = True Then
                Continue For
            End If

            lstItems.Add(strGUID_Item)
        Next

        Return lstItems
    End Function

    ''' <summary>
    ''' Returns True only when every counted child row is gone and the tblImporte row itself was
    ''' deleted; rights, failed deletes or rows still present give False, and any exception is
    ''' rethrown wrapped.
    ''' </summary>
    Public Function Delete(Optional ByVal oProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing) As Boolean
        Dim objBBFunctions As clsBirdBaseFunctions
        Dim lstRings As New List(Of String)
        Dim lstItems As List(Of String)
        Dim lstItems2 As New List(Of String)

        ' blnDeleteOK collects DeleteRows failures in the first phase; in the cleanup phase it is
        ' reused as a progress marker.
        Dim blnDeleted As Boolean = False
        Dim blnDeleteOK As Boolean = True
        Dim blnProgressCreated As Boolean = False

        Dim intCount As Integer
        ' The same block size is passed to every DeleteRows call, together with the Delete_Rows
        ' option.
        Dim lngDeleteBlocks As Integer = 300

        Try
            'Test user group Right
            If CInt(_App.User.UserGroup) < clsEnums.eUserGroup.Erfasser_2 Then Return False

            'Progress create
            If oProgress Is Nothing Then
                ' A progress window created here is owned by this call and closed in the Finally
                ' block; a window passed in by the caller is left open.
                oProgress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                With oProgress
                    .Title = _App.Version.AppTitle
                    .AllowCancel = False
                    .InfoText = "Zu löschende Daten werden ermittelt... Bitte warten..."
                    .MinValue = 0
                    .MaxValue = 100
                    .Value = 0
                    .Increment = 1
                    .IsShowMarquee = False
                    .Show(_App.System.MainWindow)
                End With
                blnProgressCreated = True
            Else
                'use shared progress - refresh infotext
                With oProgress
                    .InfoText = "Zu löschende Daten werden ermittelt... Bitte warten..."
                    .Refresh()
                End With
            End If

            ' Ring GUIDs must be collected before the tblDaten rows are deleted, because both ring
            ' queries find them through those rows.
            If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                'check ring la
                lstRings = Me.GetGUIDs_Ring_Beringung
            End If


            'Tabellen löschen
            intCount = CountChildItems
            ' The progress maximum is the total child row count from CountChildItems.
            With oProgress
                .MaxValue = intCount
                .InfoText = "Import wird gelöscht... Bitte warten..."
                .Refresh()
            End With
            ' Lets the window repaint before the long delete run, because the work runs on the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()
            ' With no child rows the deletes are skipped and the method goes straight to the
            ' recount and cleanup.
            If intCount > 0 Then

                ' Tables keyed through tblDaten, tblAufnahme or tblFFHLRTBewertung are cleared
                ' before those parent tables, because their subqueries find rows only while the
                ' parents still hold this import's rows.
                If _App.NetObjects.Access.DeleteRows(Connection, "tblMonitoringDaten", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblAufnahmeDetails", "GUID_Aufnahme IN (SELECT GUID_Aufnahme FROM tblAufnahme WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblDetails", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblDatenAnzahl", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblDatenZusatz", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblFFHBewertung", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                ' tblFFHLRTBewertungArten is reached through tblFFHLRTBewertung, so it must go
                ' before the next line deletes those rows; CountChildItems does not count it.
                If _App.NetObjects.Access.DeleteRows(Connection, "tblFFHLRTBewertungArten", "GUID_Bewertung IN (SELECT GUID_Bewertung FROM tblFFHLRTBewertung WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblFFHLRTBewertung", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblLockStatus", "GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblKorrekturInformationen", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblRingnummerAlias", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblNestverweise", "GUID_Nest IN (SELECT DISTINCT GUID_Nest FROM tblNestverweise INNER JOIN tblDaten ON tblNestverweise.GUID_Daten=tblDaten.GUID_Daten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblLiteraturMapping", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblRingnummerHistory", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblDatenRegionen", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblDatenLog", "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblAufnahme", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblTrash", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                ' tblDaten is removed only after every table that selects through it.
                If _App.NetObjects.Access.DeleteRows(Connection, "tblDaten", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False

                ' The geometry child tables are reached through tblGeometrie before it is deleted;
                ' these subqueries do not filter on Flag_Deleted as the counts do.
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrieTimeLine", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrieShapeData", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrieRegionMapping", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrieOrtstypen", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrieJournal", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrieGeometrie", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrieDetails", "GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True) & ")", _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False
                If _App.NetObjects.Access.DeleteRows(Connection, "tblGeometrie", "GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True), _App.Optionen.Options.Delete_Rows, lngDeleteBlocks, Transaction, oProgress, False, False, False) = -1 Then blnDeleteOK = False

                'check imported rings against used rings list
                If lstRings.Count > 0 Then
                    ' Runs with the ring list gathered before the deletes, and also when some
                    ' DeleteRows call has failed.
                    objBBFunctions = New clsBirdBaseFunctions(_App)
                    objBBFunctions.CheckRingVerwendet(lstRings, oProgress)
                End If

                'check if delete operation was ok
                If blnDeleteOK = False Then
                    ' A DeleteRows failure stops here, leaving tblImporte and the related records
                    ' in place.
                    Return False
                End If
            End If

            With oProgress
                .IsShowMarquee = True
                .InfoText = "Prüfe den Datenbankstatus... Bitte warten..."
                .FooterText = ""
                .IsShowFooterText = False
                .Refresh()
            End With
            System.Windows.Forms.Application.DoEvents()

            ' The second count decides whether the import row may go; any row the deletes left
            ' behind keeps it.
            intCount = CountChildItems

            ' The related records are removed only after this import's own rows are gone, so their
            ' UseStatus no longer counts those rows.
            If intCount = 0 Then
                'Geladene Items müssend zuerst aus der Datenbank gelöscht werden, 
                'da die Items selbst nideriges UseStatus haben, obwohl diese aufgrund
                'des Importlöschvorgangs zu important status führen.

                'delete Atlanten 
                lstItems = Me.GetGUIDs_Atlas
                If lstItems.Count > 0 Then
                    With oProgress
                        .FooterText = "Prüfe Atlanten zum Löschen"
                        .IsShowFooterText = True
                        .Refresh()
                    End With
                    Dim Atlas As clsAtlas
                    For Each strGUID As String In lstItems
                        Atlas = New clsAtlas(Application, strGUID)
                        If Atlas.UseStatus.Sum = 0 Then
                            ' An atlas is removed only when its UseStatus sums to zero; the delete
                            ' uses the shared connection and transaction, not this instance's.
                            _App.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblAtlas WHERE GUID_Atlas=" & strGUID.FormatGUID(_App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                            blnDeleteOK = True
                        End If
                    Next
                End If

                'delete Beobachter 
                lstItems = Me.GetGUIDs_Beobachter
                If lstItems.Count > 0 Then
                    With oProgress
                        .FooterText = "Prüfe Beobachter zum Löschen"
                        .IsShowFooterText = True
                        .Refresh()
                    End With
                    Dim Beobachter As clsBeobachter
                    For Each strGUID As String In lstItems
                        ' Same rule as for atlases: an observer is removed only when its UseStatus
                        ' sums to zero.
                        Beobachter = New clsBeobachter(Application, strGUID)
                        If Beobachter.UseStatus.Sum = 0 Then
                            _App.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblBeobachter WHERE GUID_Beobachter=" & strGUID.FormatGUID(_App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                            blnDeleteOK = True
                        End If
                    Next
                End If

                'delete Herkünfte 
                lstItems = Me.GetGUIDs_Herkunft
                If lstItems.Count > 0 Then
                    With oProgress
                        .FooterText = "Prüfe Herkünfte zum Löschen"
                        .IsShowFooterText = True
                        .Refresh()
                    End With
                    Dim Herkunft As clsHerkunft
                    For Each strGUID As String In lstItems
                        Herkunft = New clsHerkunft(Application, strGUID)
                        If Herkunft.UseStatus.Sum = 0 Then
                            _App.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblHerkunft WHERE GUID_Herkunft=" & strGUID.FormatGUID(_App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                            blnDeleteOK = True
                        End If
                    Next
                End If

                'delete Orte 
                lstItems = Me.GetGUIDs_Orte
                If lstItems.Count > 0 Then
                    With oProgress
                        .FooterText = "Prüfe Orte zum Löschen"
                        .IsShowFooterText = True
                        .Refresh()
                    End With
                    Dim Ort As clsOrt

                    ' Repeats passes over the places still in use until a pass deletes nothing:
                    ' with A, B and C where only C is free, pass one deletes C, and pass two
                    ' deletes A and B if that freed them, otherwise the loop stops.
                    blnDeleteOK = False
                    lstItems2.Clear()
                    Do While True
                        For Each strGUID As String In lstItems
                            Ort = New clsOrt(Application, strGUID, False)
                            If Ort.UseStatus.Sum = 0 Then
                                _App.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrie WHERE GUID_Ort=" & strGUID.FormatGUID(_App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                                blnDeleteOK = True
                            Else
                                lstItems2.Add(strGUID)
                            End If
                        Next
                        ' Ends when every place was deleted or when a whole pass deleted none, so
                        ' it cannot run forever.
                        If lstItems2.Count = 0 Then Exit Do
                        If blnDeleteOK = False Then Exit Do

                        'now delete childs
                        lstItems = New List(Of String)(lstItems2)
                        ' The places still in use become the input of the next pass.
                        lstItems2.Clear()
                        blnDeleteOK = False
                    Loop
                End If

                'delete Sammlungen 
                lstItems = Me.GetGUIDs_Sammlung
                If lstItems.Count > 0 Then
                    With oProgress
                        .FooterText = "Prüfe Sammlungen zum Löschen"
                        .IsShowFooterText = True
                        .Refresh()
                    End With
                    Dim Sammlung As clsSammlung
                    For Each strGUID As String In lstItems
                        Sammlung = New clsSammlung(Application, strGUID)
                        ' Collections follow the same zero-UseStatus rule as atlases.
                        If Sammlung.UseStatus.Sum = 0 Then
                            _App.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblSammlung WHERE GUID_Sammlung=" & strGUID.FormatGUID(_App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                            blnDeleteOK = True
                        End If
                    Next
                End If


                'Tabelle löschen
                If _App.Database.Execute("DELETE FROM tblImporte WHERE GUID_Import=" & _GUID_Import.FormatGUID(Connection, ",", True)) > 0 Then Return True
            End If

            ' Reached when child rows remain after the deletes, or when the DELETE on tblImporte
            ' affects no row.
            Return False
        Catch ex As Exception
            ' The original exception stays available as InnerException beneath a German message.
            Throw New Exception("Das Löschen des Import war nicht erfolgreich.", ex)
        Finally
            ' Closes only a progress window this call created; a window passed in by the caller
            ' stays open.
            If blnProgressCreated Then
                If oProgress IsNot Nothing Then oProgress.CloseProgress()
                oProgress = Nothing
            End If
        End Try
    End Function
End Class
