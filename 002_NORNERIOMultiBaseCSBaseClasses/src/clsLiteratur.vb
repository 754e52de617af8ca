' Holds one literature record from tblLiteratur in memory and writes it back. An instance is
' loaded by GUID, by numeric ID or by title through ReadFromDatabase, which clears all fields,
' resolves a GUID to its ID, then copies the row's columns into the private fields. Property
' setters trim text and raise the HasChanges flag. Store uses that flag to decide whether to
' write, validates through CanStore, and then builds an INSERT or UPDATE for the active DBMS.
' Delete detaches the record from its mapped data items and, once UseStatus sums to zero,
' soft-deletes it through the same Store path.
Option Explicit On
Option Strict Off

Imports NORNERIO.Standard.BaseClasses
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

''' <summary>
''' Object for Literarure
''' </summary>
''' <remarks></remarks>
Public Class clsLiteratur

#Region " Declarations "
    ''' <summary>
    ''' Supplies the connection, transaction, timeout, DBMS and helper objects for every query in
    ''' the class. Every database member dereferences it, so it must be set before any load, check
    ''' or store; each constructor sets it first.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Key used for lookups, updates and the mapping queries. ClearData leaves it and _ID_Literatur
    ''' untouched, so a reload after clearing still knows which row to fetch. It stays empty until a
    ''' row is loaded or Store generates one.
    ''' </summary>
    Private _GUID_Literatur As String = ""
    Private _ID_Literatur As Integer = 0
    Private _Titel As String = ""
    Private _Autor As String = ""
    Private _RefID As Integer = 0
    Private _Flag_Geprueft As Boolean = False
    ''' <summary>
    ''' Soft-delete marker. When it is True, Store writes even if CanStore reports errors, and the
    ''' duplicate-title checks ignore rows that carry it.
    ''' </summary>
    Private _Flag_Deleted As Boolean = False
    Private _NewID As Integer = 0
    ''' <summary>
    ''' Defaults to True both here and in ClearData, and a NULL column also loads as True. Delete
    ''' sets it to False together with Flag_Deleted.
    ''' </summary>
    Private _Flag_Visible As Boolean = True
    Private _Vorhanden As String = ""
    Private _Schlagwort As String = ""
    Private _Signatur As String = ""
    Private _Dateiname As String = ""
    Private _Verlag As String = ""
    Private _Seiten As String = ""
    Private _Heft As String = ""
    Private _Jahrgang As String = ""
    Private _Zeitschrift As String = ""
    Private _Dokumententyp As String = ""
    Private _Jahr As Integer = 0
    Private _Untertitel As String = ""
    Private _Journal As String = ""
    Private _BandNr As String = ""
    Private _Vermerk As String = ""
    Private _GUID_Replace As String = ""
    ''' <summary>
    ''' The date fields are filled only by ReadFromDatabase. Store writes the current time to the
    ''' table but does not update them in memory, so they show the loaded values until the object is
    ''' read again.
    ''' </summary>
    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    ''' <summary>
    ''' Nullable because the Date_Insert column is read only when the loaded table contains it;
    ''' otherwise the field stays without a value.
    ''' </summary>
    Private _Date_Insert As Nullable(Of Date)
    Private _Flag_Service As Boolean = False

    ''' <summary>
    ''' Rebuilt by every read of CanStore and handed out as is by LastCanStoreErrors, so callers see
    ''' the messages of the most recent validation.
    ''' </summary>
    Private _CanStoreErrors As New List(Of String)

#End Region

    ''' <summary>
    ''' Once the flag is True and the loaded upload date lies after the year 2000, the setter
    ''' silently ignores any change. Setting the flag from False to True is never blocked. Example:
    ''' the flag is True, the upload was in 2015, and False is assigned; the value stays True and
    ''' HasChanges is not raised.
    ''' </summary>
    Public Property Flag_Service() As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(value As Boolean)
            If Flag_Service <> value Then

                ' A record without an upload date keeps Date.MinValue (year 1), so this lock
                ' applies only after a real upload date has been loaded.
                If _Flag_Service = True And _Date_Service_Upload.Year > 2000 Then
                    Return
                End If

                _HasChanges = True
                _Flag_Service = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Parent application
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' True when any lock row with a positive lock type that is not soft-deleted points at a data
    ''' item mapped to this literature through tblLiteraturMapping. Each read runs a fresh count
    ''' query. Delete checks it first and gives up while such a lock exists, even when forced.
    ''' </summary>
    Public ReadOnly Property HasLockedChilds() As Boolean
        Get
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblLiteraturMapping WHERE GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Computed anew on each read by the shared GetUseStatus helper for this table and GUID. Delete
    ''' reads it before and after removing the mappings, so the two reads can differ.
    ''' </summary>
    Public ReadOnly Property UseStatus() As clsDataCounter
        Get
            Return Application.NetObjects.Functions.GetUseStatus(Application, clsTables.eTables.tblLiteratur, _GUID_Literatur)
        End Get
    End Property

    ''' <summary>
    ''' Raised only by setters that actually change a value. ClearData, a completed load and a
    ''' successful Store lower it, and Store writes nothing while it is False.
    ''' </summary>
    Private _HasChanges As Boolean

    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public Property Titel() As String
        Get
            Return _Titel
        End Get
        Set(ByVal Value As String)
            ' The incoming value is trimmed before the comparison, so assigning " Foo " to a field
            ' holding "Foo" changes nothing. Loaded values are not trimmed, so assigning "Foo"
            ' where the row held "Foo " does raise HasChanges. A Nothing value fails here because
            ' Trim is called on it. Every other text setter follows the same pattern.
            If _Titel = Value.Trim Then Exit Property
            _Titel = Value.Trim
            _HasChanges = True
        End Set
    End Property


    Public Property BandNr() As String
        Get
            Return _BandNr
        End Get
        Set(ByVal Value As String)
            If _BandNr = Value.Trim Then Exit Property
            _BandNr = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Journal() As String
        Get
            Return _Journal
        End Get
        Set(ByVal Value As String)
            If _Journal = Value.Trim Then Exit Property
            _Journal = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Vermerk() As String
        Get
            Return _Vermerk
        End Get
        Set(ByVal Value As String)
            If _Vermerk = Value.Trim Then Exit Property
            _Vermerk = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Autor() As String
        Get
            Return _Autor
        End Get
        Set(ByVal Value As String)
            If _Autor = Value.Trim Then Exit Property
            _Autor = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return _RefID
        End Get
        Set(ByVal Value As Integer)
            ' Numeric and Boolean setters compare directly, without trimming, and raise HasChanges
            ' only for a different value.
            If _RefID = Value Then Exit Property
            _RefID = Value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag_Geprueft() As Boolean
        Get
            Return _Flag_Geprueft
        End Get
        Set(ByVal Value As Boolean)
            If _Flag_Geprueft = Value Then Exit Property
            _Flag_Geprueft = Value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag_Deleted() As Boolean
        Get
            Return _Flag_Deleted
        End Get
        Set(ByVal Value As Boolean)
            If _Flag_Deleted = Value Then Exit Property
            _Flag_Deleted = Value
            _HasChanges = True
        End Set
    End Property

    Public Property NewID() As Integer
        Get
            Return _NewID
        End Get
        Set(ByVal Value As Integer)
            If _NewID = Value Then Exit Property
            _NewID = Value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag_Visible() As Boolean
        Get
            Return _Flag_Visible
        End Get
        Set(ByVal Value As Boolean)
            If _Flag_Visible = Value Then Exit Property
            _Flag_Visible = Value
            _HasChanges = True
        End Set
    End Property

    Public Property Zeitschrift() As String
        Get
            Return _Zeitschrift
        End Get
        Set(ByVal Value As String)
            If _Zeitschrift = Value.Trim Then Exit Property
            _Zeitschrift = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Dokumententyp() As String
        Get
            Return _Dokumententyp
        End Get
        Set(ByVal Value As String)
            If _Dokumententyp = Value.Trim Then Exit Property
            _Dokumententyp = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal Value As Integer)
            ' Zero is the cleared value, so assigning 0 to a fresh object flags no change. In the
            ' title constructor, a Jahr of 0 therefore leaves HasChanges as the title left it.
            If _Jahr = Value Then Exit Property
            _Jahr = Value
            _HasChanges = True
        End Set
    End Property

    Public Property Untertitel() As String
        Get
            Return _Untertitel
        End Get
        Set(ByVal Value As String)
            If _Untertitel = Value.Trim Then Exit Property
            _Untertitel = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Vorhanden() As String
        Get
            Return _Vorhanden
        End Get
        Set(ByVal Value As String)
            If _Vorhanden = Value.Trim Then Exit Property
            _Vorhanden = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Schlagwort() As String
        Get
            Return _Schlagwort
        End Get
        Set(ByVal Value As String)
            If _Schlagwort = Value.Trim Then Exit Property
            _Schlagwort = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Signatur() As String
        Get
            Return _Signatur
        End Get
        Set(ByVal Value As String)
            If _Signatur = Value.Trim Then Exit Property
            _Signatur = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Dateiname() As String
        Get
            Return _Dateiname
        End Get
        Set(ByVal Value As String)
            If _Dateiname = Value.Trim Then Exit Property
            _Dateiname = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Verlag() As String
        Get
            Return _Verlag
        End Get
        Set(ByVal Value As String)
            If _Verlag = Value.Trim Then Exit Property
            _Verlag = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Seiten() As String
        Get
            Return _Seiten
        End Get
        Set(ByVal Value As String)
            If _Seiten = Value.Trim Then Exit Property
            _Seiten = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Heft() As String
        Get
            Return _Heft
        End Get
        Set(ByVal Value As String)
            If _Heft = Value.Trim Then Exit Property
            _Heft = Value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Jahrgang() As String
        Get
            Return _Jahrgang
        End Get
        Set(ByVal Value As String)
            If _Jahrgang = Value.Trim Then Exit Property
            _Jahrgang = Value.Trim
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Global unique identifier
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GUID_Literatur() As String
        Get
            Return FormatGUID_Std(_GUID_Literatur)
        End Get
        Set(ByVal Value As String)
            ' Assigning a GUID zeroes the ID and reloads, which discards unsaved edits. If no row
            ' has this GUID, the fields end up cleared but the GUID is kept, so a later edit
            ' followed by Store inserts a new row under exactly this GUID.
            _GUID_Literatur = FormatGUID_Std(Value)
            _ID_Literatur = 0
            ReadFromDatabase()
        End Set
    End Property

    ''' <summary>
    ''' Identifier (don't know if unique)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ID_Literatur() As Integer
        Get
            Return _ID_Literatur
        End Get
        Set(ByVal Value As Integer)
            ' Assigning an ID empties the GUID and reloads by ID. If no row has this ID, the
            ' fields are cleared. Store then generates a GUID, takes the insert path and replaces
            ' the ID with the next free number.
            _ID_Literatur = Value
            _GUID_Literatur = ""
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property Date_Changed() As Date
        Get
            Return _Date_Changed
        End Get
    End Property

    ''' <summary>
    ''' Holds Date.MinValue when no upload date was loaded; the Flag_Service setter compares its
    ''' Year against 2000.
    ''' </summary>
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


    Public ReadOnly Property Date_Insert() As Date
        Get
            ' Reading this throws InvalidOperationException when _Date_Insert holds no value, as
            ' on a new or cleared object or when the table lacks the Date_Insert column. Callers
            ' cannot test HasValue through this Date-typed property.
            Return _Date_Insert.Value
        End Get
    End Property


#Region " Constructors "
    ''' <summary>
    ''' Constructor for empty object
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal Application As clsApplication)
        ' Produces an empty record with neither GUID nor ID. Setting fields and calling Store
        ' inserts it under a fresh GUID and the next ID.
        MyBase.New()
        _App = Application
        ClearData()
    End Sub

    ''' <summary>
    ''' Constructor for database item with given GUID
    ''' </summary>
    ''' <param name="GUID_Literatur">GUID for database element</param>
    ''' <remarks></remarks>
    Sub New(ByVal Application As clsApplication, ByVal GUID_Literatur As String)
        MyBase.New()
        _App = Application
        ' Follows the same path as the GUID_Literatur setter: the ID is zeroed so the row is found
        ' by GUID alone.
        _GUID_Literatur = FormatGUID_Std(GUID_Literatur)
        _ID_Literatur = 0
        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Constructor for database item with given ID
    ''' </summary>
    ''' <param name="ID_Literatur">ID for database element</param>
    ''' <remarks></remarks>
    Sub New(ByVal Application As clsApplication, ByVal ID_Literatur As Integer)
        MyBase.New()
        _App = Application
        ' Follows the same path as the ID_Literatur setter and loads the row directly by its
        ' number.
        _ID_Literatur = ID_Literatur
        _GUID_Literatur = ""
        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Constructor for dataitem with given Titel and Given Autor
    ''' NOTICE: If exist more than one object, is is not sure which object will be loaded.
    ''' </summary>
    ''' <param name="Titel">Name for search</param>
    ''' <remarks></remarks>
    Sub New(ByVal Application As clsApplication, ByVal Titel As String, ByVal Autor As String, ByVal Jahr As Integer)
        MyBase.New()
        _App = Application
        ClearData()
        ' The lookup uses the title only; soft-deleted rows are not matched. When several rows
        ' match, whichever one the lookup returns is loaded. Autor and Jahr are applied only
        ' when nothing matches.
        Select Case _App.Database.DBMS
            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                ' Case-insensitive match on the trimmed title. EscapeLike turns %, _ and ! in the
                ' title into literals, so "A_B" matches only "A_B" and not "AxB". When nothing
                ' matches, NZ yields 0.
                _ID_Literatur = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "LTRIM(RTRIM(UPPER(Titel))) LIKE UPPER(" & FormatValue(EscapeLike(Titel.Trim), True, True, "", _App.Database.DBMS, False, False, False) & ") ESCAPE '!' AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
            Case Else
                ' Other DBMS compare the trimmed column for equality, so whether case matters
                ' follows the database's collation.
                _ID_Literatur = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "LTRIM(RTRIM(Titel))=" & FormatValue(Titel.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
        End Select
        _GUID_Literatur = ""
        ' With no match, the values go through the property setters, and any non-empty title
        ' raises HasChanges, so a following Store inserts the record as new with a generated GUID.
        If _ID_Literatur = 0 Then
            Me.Titel = Titel.Trim
            Me.Autor = Autor.Trim
            Me.Jahr = Jahr
        Else
            ReadFromDatabase()
        End If
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Shared loader for the key setters and constructors. It clears the fields first, so on every
    ''' early exit the object is empty apart from its GUID and ID. It resolves a GUID to an ID and
    ''' then reads the full row by ID, so after a successful load both keys describe the same row.
    ''' </summary>
    Private Sub ReadFromDatabase()
        ClearData()
        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If
        ' An object with neither key has nothing to load and stays cleared.
        If _GUID_Literatur = "" And _ID_Literatur = 0 Then Exit Sub

        Dim mDs As DataSet
        Dim nID_Literatur As Integer

        If _GUID_Literatur <> "" Then
            nID_Literatur = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            ' When the GUID matches no row, an ID that is already set is used instead; when
            ' neither key is usable, the object stays cleared.
            If nID_Literatur = 0 And _ID_Literatur = 0 Then
                ClearData()
                Exit Sub
            ElseIf nID_Literatur > 0 Then
                _ID_Literatur = nID_Literatur
            End If
        End If

        ' A Nothing result or an empty table leaves the object cleared, exactly as an unknown key
        ' does.
        mDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteratur WHERE ID_Literatur=" & _ID_Literatur, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If mDs Is Nothing Then
            ClearData()
            Exit Sub
        End If
        If mDs.Tables(0).Rows.Count = 0 Then
            ClearData()
            Exit Sub
        End If

        With mDs.Tables(0).Rows(0)
            ' The GUID is overwritten from the row, so a lookup by ID also fills it in.
            _GUID_Literatur = FormatGUID_Std(NZ(.Item("GUID_Literatur"), "").ToString)

            _GUID_Replace = FormatGUID_Std(NZ(.Item("GUID_Replace"), "").ToString)

            _ID_Literatur = NZ(.Item("ID_Literatur"), 0)
            ' Text columns are copied as stored, without the trimming the setters apply. Store
            ' trims only the title, subtitle, file name and keywords before writing.
            _Titel = NZ(.Item("Titel"), "")
            _Autor = NZ(.Item("Autor"), "")

            _Untertitel = NZ(.Item("Untertitel"), "")
            _Jahr = NZ(.Item("Jahr"), 0)
            _Dokumententyp = NZ(.Item("Dokumententyp"), "")
            _Zeitschrift = NZ(.Item("Zeitschrift"), "")
            _Jahrgang = NZ(.Item("Jahrgang"), "")
            _BandNr = NZ(.Item("BandNr"), "")
            _Journal = NZ(.Item("Journal"), "")
            _Vermerk = NZ(.Item("Vermerk"), "")
            _Heft = NZ(.Item("Heft"), "")
            _Seiten = NZ(.Item("Seiten"), "")
            _Verlag = NZ(.Item("Verlag"), "")
            _Dateiname = NZ(.Item("Dateiname"), "")
            _Signatur = NZ(.Item("Signatur"), "")
            _Schlagwort = NZ(.Item("Schlagwort"), "")
            _Vorhanden = NZ(.Item("Vorhanden"), "")

            _Flag_Geprueft = CBool(NZ(.Item("Flag_Geprueft"), False))
            _Flag_Deleted = CBool(NZ(.Item("Flag_Deleted"), False))

            _Flag_Visible = CBool(NZ(.Item("Flag_Visible"), True))
            _NewID = NZ(.Item("NewID"), 0)
            _RefID = NZ(.Item("RefID"), 0)

            _Date_Create = NZ(mDs.Tables(0).Rows(0).Item("Date_Create"), Nothing)
            ' A missing creation or change date is left at Date.MinValue and then
            ' becomes the load time.
            If _Date_Create = Date.MinValue Then
                _Date_Create = Now()
            End If

            If mDs.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(mDs.Tables(0).Rows(0).Item("Date_Insert"), False)

            _Date_Changed = NZ(mDs.Tables(0).Rows(0).Item("Date_Changed"), Nothing)
            If _Date_Changed = Date.MinValue Then
                _Date_Changed = Now()
            End If

            _Date_Service_Upload = NZ(mDs.Tables(0).Rows(0).Item("Date_Service_Upload"), Nothing)
            If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then
                _Date_Service_Upload = Date.MinValue
            End If

            _Date_Service_Download = NZ(mDs.Tables(0).Rows(0).Item("Date_Service_Download"), Nothing)
            If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then
                _Date_Service_Download = Date.MinValue
            End If
            _Flag_Service = NZ(mDs.Tables(0).Rows(0).Item("Flag_Service"), 0)
            ' Loaded values do not count as edits, so a Store right after a load writes nothing.
            _HasChanges = False
        End With


    End Sub

    ''' <summary>
    ''' Escapes LIKE wildcards for the ESCAPE '!' clause. "!" is doubled first so that the escapes
    ''' added afterwards are not doubled again. Trace: "50%_a!" becomes "50%_a!!", then "50!%_a!!",
    ''' then "50!%!_a!!".
    ''' </summary>
    Private Shared Function EscapeLike(ByVal Value As String) As String
        Return Value.Replace("!", "!!").Replace("%", "!%").Replace("_", "!_")
    End Function

    ''' <summary>
    ''' Returns the live list, not a copy. The next read of CanStore, or a Store without a
    ''' connection, empties it.
    ''' </summary>
    Public ReadOnly Property LastCanStoreErrors() As List(Of String)
        Get
            Return _CanStoreErrors
        End Get
    End Property

    ''' <summary>
    ''' Validates before Store and refills the error list. A blank title fails at once and skips the
    ''' database checks. Otherwise the record is looked up by GUID. An unknown GUID counts as new,
    ''' and any live row with the same trimmed title is a duplicate. A known GUID is checked only
    ''' when its title differs from the stored one ignoring case, so an unchanged title never
    ''' collides with its own row.
    ''' </summary>
    Public ReadOnly Property CanStore() As Boolean
        Get
            Dim bOK As Boolean = True

            _CanStoreErrors.Clear()

            If _Titel.Trim = "" Then
                bOK = False
                _CanStoreErrors.Add("Es wurde kein Titel angegeben.")
            End If

            If bOK Then
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer
                            ' Rows whose Flag_Deleted is NULL count as live, so only rows
                            ' flagged deleted are skipped.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "RTRIM(LTRIM(CAST(Titel AS NVARCHAR(MAX))))=" & FormatValue(_Titel.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                bOK = False
                                _CanStoreErrors.Add("Der angegebene Literatur-Titel ist bereits vorhanden.")
                            End If
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            ' The comparison ignores case here, so on Oracle and PostgreSQL
                            ' "Faust" and "FAUST" count as the same title.
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "RTRIM(LTRIM(UPPER(Titel))) LIKE UPPER(" & FormatValue(EscapeLike(_Titel.Trim), True, True, "", _App.Database.DBMS, False, False, False) & ") ESCAPE '!' AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                bOK = False
                                _CanStoreErrors.Add("Der angegebene Literatur-Titel ist bereits vorhanden.")
                            End If
                        Case Else
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "RTRIM(LTRIM(Titel))=" & FormatValue(_Titel.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                bOK = False
                                _CanStoreErrors.Add("Der angegebene Literatur-Titel ist bereits vorhanden.")
                            End If
                    End Select
                Else
                    Dim nTitel As String = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Titel", "tblLiteratur", "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString.Trim
                    ' Example: a stored "Faust" renamed to "FAUST" differs only in case, so no
                    ' duplicate check runs. If it is renamed to "Faust II" instead, live rows with
                    ' that new title are counted.
                    If nTitel.Trim.ToLower <> _Titel.Trim.ToLower Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eSQLServer
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "RTRIM(LTRIM(CAST(Titel AS NVARCHAR(MAX))))=" & FormatValue(_Titel.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                    bOK = False
                                    _CanStoreErrors.Add("Der angegebene Literatur-Titel ist bereits vorhanden.")
                                End If
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "RTRIM(LTRIM(UPPER(Titel))) LIKE UPPER(" & FormatValue(EscapeLike(_Titel.Trim), True, True, "", _App.Database.DBMS, False, False, False) & ") ESCAPE '!' AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                    bOK = False
                                    _CanStoreErrors.Add("Der angegebene Literatur-Titel ist bereits vorhanden.")
                                End If
                            Case Else
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "RTRIM(LTRIM(Titel))=" & FormatValue(_Titel.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                    bOK = False
                                    _CanStoreErrors.Add("Der angegebene Literatur-Titel ist bereits vorhanden.")
                                End If
                        End Select

                    End If
                End If
            End If

            Return bOK
        End Get
    End Property

    ''' <summary>
    ''' Returns True when nothing needed writing or when the statement affected at least one row. It
    ''' returns False without a connection, when validation fails for a record not flagged deleted,
    ''' or when no row was affected. In those cases HasChanges stays raised, so the call can be
    ''' repeated.
    ''' </summary>
    Public Function Store() As Boolean
        Dim mSQL As New StringBuilder
        Dim sCurDate As String
        Dim nTitel As String
        Dim nUntertitel As String
        Dim nDateiname As String
        Dim nSchlagwort As String
        If _App.Database.OLEDBConnection Is Nothing Then
            _CanStoreErrors.Clear()
            Return False
        End If
        ' When nothing has changed, the method returns True without validating or touching the
        ' database.
        If _HasChanges = False Then
            Return True
        End If
        ' A GUID is generated before validation so that CanStore and the insert-or-update decision
        ' both see the key the row will carry.
        If _GUID_Literatur = "" Then
            _GUID_Literatur = FormatGUID_Std(System.Guid.NewGuid.ToString)
        End If
        ' And does not short-circuit, so CanStore always runs and refills the error list, even for
        ' a deleted record, whose errors then do not block the write.
        If CanStore = False And Me.Flag_Deleted = False Then Return False
        sCurDate = FormatDate(Now, _App.Database.OLEDBConnection, False)

        ' These are trimmed copies of the four fields that may exceed the Oracle limit below. The
        ' SQL uses the copies, while the fields keep their values.
        nTitel = _Titel.Trim
        nUntertitel = _Untertitel.Trim
        nDateiname = _Dateiname.Trim
        nSchlagwort = _Schlagwort.Trim

        Select Case _App.Database.DBMS
            Case eDBMS.eOracle
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                ' On Oracle, a value longer than 4000 characters is queued in full for a separate
                ' CLOB update keyed by GUID, and the statement carries only its first 4000
                ' characters. Example: a 4500-character title puts 4000 characters into the
                ' statement and all 4500 into the queue.
                If nTitel.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblLiteratur", "Titel", nTitel, "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
                    nTitel = nTitel.Substring(0, 4000)
                End If
                If nUntertitel.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblLiteratur", "Untertitel", nUntertitel, "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
                    nUntertitel = nUntertitel.Substring(0, 4000)
                End If
                If nDateiname.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblLiteratur", "Dateiname", nDateiname, "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
                    nDateiname = nDateiname.Substring(0, 4000)
                End If
                If nSchlagwort.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblLiteratur", "Schlagwort", nSchlagwort, "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
                    nSchlagwort = nSchlagwort.Substring(0, 4000)
                End If
        End Select
        ' No row with this GUID means insert; otherwise the row is updated. An object loaded by ID
        ' already has its GUID from the row, so it takes the update path.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            ' The new ID is one more than the current highest in the table, so 41 becomes 42. Any
            ' ID set on the object before is replaced.
            _ID_Literatur = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Literatur", "tblLiteratur", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1)

            mSQL.Append("INSERT INTO tblLiteratur (")
            mSQL.Append("GUID_Literatur,GUID_Replace,ID_Literatur,Autor,Titel,Untertitel,Jahr,")
            mSQL.Append("Dokumententyp,Zeitschrift,Jahrgang,Heft,Seiten,Verlag,")
            mSQL.Append("BandNr,Journal,Vermerk,")
            mSQL.Append("Dateiname,Signatur,Schlagwort,Vorhanden,Flag_Deleted,Flag_Visible,")
            mSQL.Append("NewID,RefID,Flag_Geprueft,")
            mSQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            mSQL.Append(") VALUES (")
            mSQL.Append(FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection, ",", True) & "," & _ID_Literatur & "," & FormatValue(_Autor, True, True, "", _App.Database.DBMS, True, False, False) & "," & FormatValue(nTitel, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(nUntertitel, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Jahr, False, True, "0", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append(FormatValue(_Dokumententyp, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Zeitschrift, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Jahrgang, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Heft, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Seiten, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Verlag, True, True, "", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append(FormatValue(_BandNr, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Journal, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Vermerk, True, True, "", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append(FormatValue(nDateiname, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Signatur, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(nSchlagwort, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatValue(_Vorhanden, True, True, "", eDBMS.eAccess, False, False, False) & "," & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",")
            mSQL.Append(FormatValue(_NewID, False, True, "0", eDBMS.eAccess, False, False, False) & "," & FormatValue(_RefID, False, True, "0", eDBMS.eAccess, False, False, False) & "," & FormatBoolean(_Flag_Geprueft, _App.Database.OLEDBConnection) & ",")
            ' On insert, the creation, insert and change dates all receive the same current time,
            ' formatted once into sCurDate.
            mSQL.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & sCurDate & "," & sCurDate & "," & sCurDate)
            mSQL.Append(")")
            _App.NetObjects.Query.InitQuery(mSQL.ToString)
        Else
            ' The update rewrites every listed column except GUID_Literatur, which selects the
            ' row. It leaves Date_Create and Date_Insert as they were and sets only Date_Changed.
            mSQL.Append("UPDATE tblLiteratur SET ")
            mSQL.Append("GUID_Replace=" & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection, ",", True) & ",ID_Literatur=" & _ID_Literatur & ",Autor=" & FormatValue(_Autor, True, True, "", _App.Database.DBMS, True, False, False) & ",")
            mSQL.Append("Titel=" & FormatValue(nTitel, True, True, "", eDBMS.eAccess, False, False, False) & ",Untertitel=" & FormatValue(nUntertitel, True, True, "", eDBMS.eAccess, False, False, False) & ",Jahr=" & FormatValue(_Jahr, False, True, "0", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append("Dokumententyp=" & FormatValue(_Dokumententyp, True, True, "", eDBMS.eAccess, False, False, False) & ",Zeitschrift=" & FormatValue(_Zeitschrift, True, True, "", eDBMS.eAccess, False, False, False) & ",Jahrgang=" & FormatValue(_Jahrgang, True, True, "", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append("BandNr=" & FormatValue(_BandNr, True, True, "", eDBMS.eAccess, False, False, False) & ",Journal=" & FormatValue(_Journal, True, True, "", eDBMS.eAccess, False, False, False) & ",Vermerk=" & FormatValue(_Vermerk, True, True, "", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append("Heft=" & FormatValue(_Heft, True, True, "", eDBMS.eAccess, False, False, False) & ",Seiten=" & FormatValue(_Seiten, True, True, "", eDBMS.eAccess, False, False, False) & ",Verlag=" & FormatValue(_Verlag, True, True, "", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append("Dateiname=" & FormatValue(nDateiname, True, True, "", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append("Signatur=" & FormatValue(_Signatur, True, True, "", eDBMS.eAccess, False, False, False) & ",Schlagwort=" & FormatValue(nSchlagwort, True, True, "", eDBMS.eAccess, False, False, False) & ",Vorhanden=" & FormatValue(_Vorhanden, True, True, "", eDBMS.eAccess, False, False, False) & ",")
            mSQL.Append("Flag_Deleted=" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & ",Flag_Visible=" & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",")
            mSQL.Append("NewID=" & FormatValue(_NewID, False, True, "0", eDBMS.eAccess, False, False, False) & ",RefID=" & FormatValue(_RefID, False, True, "0", eDBMS.eAccess, False, False, False) & ",Flag_Geprueft=" & FormatBoolean(_Flag_Geprueft, _App.Database.OLEDBConnection) & ",")
            mSQL.Append("Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",Date_Changed=" & sCurDate)
            mSQL.Append(" WHERE GUID_Literatur=" & FormatGUID(_GUID_Literatur, _App.Database.OLEDBConnection, ",", True))
            _App.NetObjects.Query.InitQuery(mSQL.ToString)
        End If
        ' Success needs at least one affected row. Only then is the queued Oracle CLOB work run
        ' and HasChanges cleared.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select
            _HasChanges = False
            Return True
        Else
            ' On failure, the queued Oracle CLOB values are discarded rather than run.
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resets every data field to its empty default and lowers HasChanges, but keeps the GUID, the
    ''' ID, the application and the error list. ReadFromDatabase depends on the kept keys because it
    ''' clears before loading.
    ''' </summary>
    Private Sub ClearData()
        _Titel = ""
        _Autor = ""
        _Untertitel = ""
        _Jahr = 0
        _Dokumententyp = ""
        _Zeitschrift = ""
        _Jahrgang = ""
        _Heft = ""
        _Seiten = ""
        _Verlag = ""
        _Dateiname = ""
        _Signatur = ""
        _Schlagwort = ""
        _Vorhanden = ""
        _BandNr = ""
        _Vermerk = ""
        _Journal = ""
        _Flag_Geprueft = False
        _Flag_Deleted = False
        _Flag_Visible = True
        _NewID = 0
        _RefID = 0
        _Date_Changed = Nothing
        _Date_Create = Nothing
        _Date_Insert = Nothing
        _Date_Service_Download = Nothing
        _Date_Service_Upload = Nothing
        _Flag_Service = False
        _GUID_Replace = ""
        _HasChanges = False
    End Sub

    ''' <summary>
    ''' Refuses with False while any mapped data item is locked, and, without Force, also while the
    ''' record is in use. Example: with Force and two mappings, both data items get a new change
    ''' date and the mappings are removed. If UseStatus then sums to 0, the record is flagged
    ''' deleted and invisible and stored. If some use remains, the flags stay unchanged, and Store
    ''' writes only edits pending from before, returning True when there are none.
    ''' </summary>
    Public Function Delete(Force As Boolean) As Boolean
        If HasLockedChilds Then Return False
        If Not Force Then
            If UseStatus.Sum > 0 Then
                Return False
            End If
        End If

        ' The mapped data rows are touched first because the subquery finds them through
        ' tblLiteraturMapping. Once the next statement removes the mappings, this update would
        ' match nothing.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblLiteraturMapping WHERE GUID_Literatur=" & FormatGUID(GUID_Literatur, Application.Database.OLEDBConnection, ",", True) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblLiteraturMapping WHERE GUID_Literatur=" & FormatGUID(GUID_Literatur, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

        ' UseStatus is read again after the mappings are gone, and only a zero sum leads to the
        ' soft delete.
        If UseStatus.Sum = 0 Then
            Flag_Deleted = True
            Flag_Visible = False
        End If
        ' With Flag_Deleted now True, a failing CanStore does not stop the write. With no changes,
        ' Store returns True at once.
        Return Store()
    End Function
#End Region

End Class
