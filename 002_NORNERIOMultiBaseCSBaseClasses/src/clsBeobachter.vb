' Holds one person record for the database: names, salutation, address and contact fields, codes,
' flags and dates. Each setter normalises its input by trimming, cutting to a fixed length or
' upper-casing, and sets _HasChanges only when the stored value really changes; a few setters also
' set _HasChangesAdressierung. Some setters silently refuse values the current user's rights in
' _App do not allow. The mapping, group and licence collections stay Nothing until first read, so
' their HasChanges checks report False until then. _App supplies the connection, transaction,
' reference-list lookups and user rights, so it must be set through Application before most
' members are used.
Imports System.Linq
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports System.Collections.Generic

Partial Public Class clsBeobachter

#Region "Members"

    ''' <summary>
    ''' Almost every member dereferences this for database access, memory-data lookups or user
    ''' rights, so it has to be assigned before those members run.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Created on first use by the Functions property, with whatever _App holds at that moment.
    ''' </summary>
    Private _Functions As clsBirdBaseFunctions
    ''' <summary>
    ''' Kept nullable so "no birth date" can be stored; the setter never leaves 1900-01-01 or a year
    ''' before 1753 here.
    ''' </summary>
    Private _Geburtsdatum As Nullable(Of DateTime)
    Private _Date_Changed As DateTime
    Private _Date_Service_Upload As DateTime
    Private _Date_Service_Download As DateTime
    Private _Date_Create As DateTime
    ''' <summary>
    ''' Nullable, but Date_Insert hands it out as a plain DateTime, so an unset value reads as
    ''' DateTime.MinValue.
    ''' </summary>
    Private _Date_Insert As Nullable(Of DateTime)

    ''' <summary>
    ''' Stays Nothing until Mapping is first read; HasChangesMapping treats Nothing as "nothing
    ''' changed".
    ''' </summary>
    Private _BeobachterMapping As SortedList(Of String, clsBeobachterMapping)

    ''' <summary>
    ''' Filled lazily by Gruppen; while Nothing, HasChangesGruppen returns False without loading.
    ''' </summary>
    Private _BeobachterGruppen As SortedList(Of String, clsBeobachterMapping)

    ''' <summary>
    ''' Filled lazily by Lizenzen; while Nothing, HasChangesLizenzen returns False without loading.
    ''' </summary>
    Private _BeobachterLizenzen As SortedList(Of String, clsBeobachterLizenz)

    ''' <summary>
    ''' Rebuilt through SetLizenzenTable on every read of LizenzenTable.
    ''' </summary>
    Private _BeobachterLizenzenTable As DataTable
    Private _BeobachterRingausgabeTable As DataTable
    Private _BeobachterRingausgabeAbgeschriebenTable As DataTable

#End Region 'Members 

    Private ReadOnly Property Functions() As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property

    ''' <summary>
    ''' Default indexed property that builds a letter greeting in the order phrase, salutation,
    ''' surname, with a comma after the surname. Example for German with salutation "Frau" and
    ''' surname "Meier": the phrase becomes "Sehr geehrte", and the result is "Sehr geehrte Frau
    ''' Meier,". With an empty surname, the result ends in a space and has no comma.
    ''' </summary>
    Default Public ReadOnly Property AnredeTextWithName(ID_Sprache As clsEnums.eSprache) As String
        Get
            Dim _b As New Text.StringBuilder

            Dim Anrede = AnredeText(ID_Sprache)
            Dim Anrede2 = ""

            ' For any language other than German or English, Anrede2 stays empty and the check
            ' below falls back to "Dear".
            Select Case ID_Sprache
                Case clsEnums.eSprache.German
                    Anrede2 = "Sehr geehrte(r)"
                    ' The test is a lower-cased substring match, so any salutation that contains
                    ' "frau" takes the feminine form; "frau" is tested before "herr".
                    If Anrede.ToLower.Contains("frau") Then
                        Anrede2 = "Sehr geehrte"
                    ElseIf Anrede.ToLower.Contains("herr") Then
                        Anrede2 = "Sehr geehrter"
                    End If
                Case clsEnums.eSprache.English
                    Anrede2 = "Dear "
            End Select

            If Anrede2.Trim = "" Then Anrede2 = "Dear"

            ' Trimming here drops the trailing space of "Dear ", so exactly one space follows the
            ' phrase.
            _b.Append(Anrede2.Trim & " ")

            If Anrede.Trim <> "" Then _b.Append(Anrede.Trim & " ")
            If Nachname.Trim <> "" Then _b.Append(Nachname.Trim & ",")

            Return _b.ToString
        End Get
    End Property

    Public ReadOnly Property AnredeText(ID_Sprache As clsEnums.eSprache) As String
        Get
            ' Looks the salutation up in the requested language, then English, then German; if all
            ' three are blank, an empty string comes back.
            Dim Anrede = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Anrede.ToString, ID_Sprache)
            If Anrede.Trim = "" Then Anrede = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Anrede.ToString, clsEnums.eSprache.English)
            If Anrede.Trim = "" Then Anrede = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Anrede.ToString, clsEnums.eSprache.German)
            Return Anrede
        End Get
    End Property

    Public ReadOnly Property Anrede As String
        Get
            ' Always reads the German text, whatever ID_Sprache is set to.
            Return _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Anrede.ToString, clsEnums.eSprache.German)
        End Get
    End Property

    ''' <summary>
    ''' True when deletions are pending, when any licence has an empty GUID (not yet saved), or when
    ''' any licence reports its own changes.
    ''' </summary>
    Public ReadOnly Property HasChangesLizenzen() As Boolean
        Get
            If _BeobachterLizenzen Is Nothing Then Return False
            If _BeobachterLizenzenDeleted.Count > 0 Then Return True

            ' _BeobachterLizenzen is known to be non-Nothing here, so reading Lizenzen does not
            ' trigger a fill.
            For Each Item As KeyValuePair(Of String, clsBeobachterLizenz) In Lizenzen
                If GUID_Empty(Item.Value.GUID_BeobachterLizenz) Then Return True
                If Item.Value.HasChanges = True Then Return True
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only pending deletions and entries with an empty GUID_Mapping (new ones) count; edits to
    ''' existing mapping objects are not checked here.
    ''' </summary>
    Public ReadOnly Property HasChangesMapping() As Boolean
        Get
            If _BeobachterMapping Is Nothing Then Return False
            If _BeobachterMappingDeleted.Count > 0 Then Return True

            For Each _Mapping In Mapping
                If GUID_Empty(_Mapping.Value.GUID_Mapping) Then Return True
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as HasChangesMapping: only deletions and entries with an empty GUID_Mapping count
    ''' as changes.
    ''' </summary>
    Public ReadOnly Property HasChangesGruppen() As Boolean
        Get
            If _BeobachterGruppen Is Nothing Then Return False
            If _BeobachterGruppenDeleted.Count > 0 Then Return True

            For Each _Mapping In Gruppen
                If GUID_Empty(_Mapping.Value.GUID_Mapping) Then Return True
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Calls the builder on every read; nothing is cached in this property.
    ''' </summary>
    Public ReadOnly Property DataTable_RingbestandAbgeschrieben As DataTable
        Get
            Return GetDataTableRingbestandAbgeschrieben()
        End Get
    End Property

    Public ReadOnly Property DataTable_Ringbestand As DataTable
        Get
            Return GetDataTableRingbestand()
        End Get
    End Property

    ''' <summary>
    ''' The first read fills the list; later reads return the same instance, so callers share and
    ''' can change one list.
    ''' </summary>
    Public ReadOnly Property Gruppen As SortedList(Of String, clsBeobachterMapping)
        Get
            If _BeobachterGruppen Is Nothing Then FillBeobachterGruppen()
            Return _BeobachterGruppen
        End Get
    End Property

    Public ReadOnly Property Mapping As SortedList(Of String, clsBeobachterMapping)
        Get
            If _BeobachterMapping Is Nothing Then FillBeobachterMapping()
            Return _BeobachterMapping
        End Get
    End Property

    Public ReadOnly Property Lizenzen As SortedList(Of String, clsBeobachterLizenz)
        Get
            If _BeobachterLizenzen Is Nothing Then FillBeobachterLizenzen()
            Return _BeobachterLizenzen
        End Get
    End Property

    ''' <summary>
    ''' Runs a database count on every read. It counts lock rows for this record's GUID that have a
    ''' positive lock type and are not flagged deleted, inside the application's current
    ''' transaction.
    ''' </summary>
    Public ReadOnly Property IsLocked() As Boolean
        Get
            Dim _I As Integer = 0
            _I += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            If _I > 0 Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' SetLizenzenTable runs before each return, so every read reflects the current licence data.
    ''' </summary>
    Public ReadOnly Property LizenzenTable As DataTable
        Get
            SetLizenzenTable()
            Return _BeobachterLizenzenTable
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Goes through the Application property to the usage-status helper for this record in
    ''' tblBeobachter.
    ''' </summary>
    Public ReadOnly Property UseStatus As NORNERIO.Standard.BaseClasses.clsDataCounter
        Get
            Return Application.NetObjects.Functions.GetUseStatus(Application, NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblBeobachter, _GUID_Beobachter)
        End Get
    End Property

    ''' <summary>
    ''' Has no declared type, so it returns Object. Counts tblDaten rows for this person under the
    ''' BatBase add-in whose find type is Beringung; NZ turns a null count into 0.
    ''' </summary>
    Public ReadOnly Property Count_BatBase_Beringungen()
        Get
            Return NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.BatBase & " AND ID_FundTyp=" & clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        End Get
    End Property

    ''' <summary>
    ''' Counterpart of Count_BatBase_Beringungen, covering every other find type; under SQL
    ''' comparison rules, rows with a NULL ID_FundTyp fall into neither count.
    ''' </summary>
    Public ReadOnly Property Count_BatBase_Wiederfunde()
        Get
            Return NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & clsEnums.eAddInType.BatBase & " AND ID_FundTyp <> " & clsEnums.eFundTyp.Beringung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        End Get
    End Property

    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public ReadOnly Property HasChangesAdressierung() As Boolean
        Get
            Return _HasChangesAdressierung
        End Get
    End Property

    Public ReadOnly Property Date_Changed() As DateTime
        Get
            Return _Date_Changed
        End Get
    End Property

    Public ReadOnly Property Date_Service_Upload() As DateTime
        Get
            Return _Date_Service_Upload
        End Get
    End Property

    Public ReadOnly Property Date_Service_Download() As DateTime
        Get
            Return _Date_Service_Download
        End Get
    End Property

    Public ReadOnly Property Date_Create() As DateTime
        Get
            Return _Date_Create
        End Get
    End Property

    ''' <summary>
    ''' GetValueOrDefault turns an unset insert date into DateTime.MinValue instead of throwing.
    ''' </summary>
    Public ReadOnly Property Date_Insert As DateTime
        Get
            Return _Date_Insert.GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property GUID_Replace() As String
        Get
            Return FormatGUID_Std(_GUID_Replace)
        End Get
    End Property

    Public Property ID_Owner() As Integer
        Get
            Return _ID_Owner
        End Get
        Set(ByVal value As Integer)
            ' Positive values other than Sibibs are accepted only when they equal the current
            ' user's owner ID; zero and negative values are always accepted. A rejected value is
            ' dropped without notice and without setting _HasChanges.
            If _ID_Owner = value Then Exit Property

            If value > 0 Then
                Select Case value
                    Case clsEnums.eOwner.Sibibs
                        'OK
                    Case Else
                        ' VB reads this as (value = ID_Owner) = False, so the setter leaves
                        ' whenever the value differs from the user's owner.
                        If value = _App.UserRights.ID_Owner = False Then Exit Property
                End Select
            End If

            _HasChanges = True
            _ID_Owner = value
        End Set
    End Property

    Public Property Flag_HomeZentrale() As Boolean
        Get
            Return _Flag_HomeZentrale
        End Get
        Set(value As Boolean)
            If _Flag_HomeZentrale = value Then Exit Property
            _HasChanges = True
            _Flag_HomeZentrale = value
        End Set
    End Property

    Public Property Flag_Aktuell() As Boolean
        Get
            Return _Flag_Aktuell
        End Get
        Set(value As Boolean)
            ' Compares through the getter, which returns the field directly, so the effect matches
            ' comparing _Flag_Aktuell.
            If Flag_Aktuell = value Then Exit Property
            _HasChanges = True
            _Flag_Aktuell = value
        End Set
    End Property

    Public Property Flag_Kontakt() As Boolean
        Get
            Return _Flag_Kontakt
        End Get
        Set(value As Boolean)
            If Flag_Kontakt = value Then Exit Property
            _HasChanges = True
            _Flag_Kontakt = value
        End Set
    End Property

    Public Property Flag_OnlineAuskunft() As Boolean
        Get
            Return _Flag_OnlineAuskunft
        End Get
        Set(value As Boolean)
            If Flag_OnlineAuskunft = value Then Exit Property
            _HasChanges = True
            _Flag_OnlineAuskunft = value
        End Set
    End Property

    Public Property Flag_eMail_OnlineAuskunft() As Boolean
        Get
            Return _Flag_eMail_OnlineAuskunft
        End Get
        Set(value As Boolean)
            If Flag_eMail_OnlineAuskunft = value Then Exit Property
            _HasChanges = True
            _Flag_eMail_OnlineAuskunft = value
        End Set
    End Property

    Public Property Flag_Service() As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(ByVal value As Boolean)
            If Flag_Service = value Then Exit Property
            ' After the flag is True and an upload date after the year 2000 is stored, the setter
            ' ignores the change silently.
            If CanEditFlagService = False Then Exit Property
            _HasChanges = True
            _Flag_Service = value
        End Set
    End Property

    ''' <summary>
    ''' False only when the flag is set and an upload has been recorded. A default upload date (year
    ''' 1) keeps the flag editable, and while the flag is False it can always be switched on.
    ''' </summary>
    Public ReadOnly Property CanEditFlagService As Boolean
        Get
            If _Flag_Service = True And _Date_Service_Upload.Year > 2000 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reads Arten as a pipe-separated list and skips pieces that are not numbers: "3|x|7" yields
    ''' {3, 7}. The setter joins with "|", so {3, 7} becomes "3|7" and an empty list becomes "".
    ''' Assigning through Arten keeps trimming and change tracking.
    ''' </summary>
    Public Property ArtenList As List(Of Integer)
        Get
            Dim _Values As New List(Of Integer)

            If Arten.Trim = "" Then Return _Values

            Dim Arr = Arten.Split("|")
            For Each Val As String In Arr
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Val) Then
                    _Values.Add(Val)
                End If
            Next

            Return _Values
        End Get
        Set(value As List(Of Integer))
            Dim _b As New Text.StringBuilder
            For Each Val As Integer In value
                If _b.Length > 0 Then _b.Append("|")
                _b.Append(Val)
            Next

            Arten = _b.ToString
        End Set
    End Property

    Public Property ExternalKey() As String
        Get
            Return _ExternalKey
        End Get
        Set(ByVal value As String)
            ' Cuts to 255 characters before trimming, so a value with leading spaces can end up
            ' shorter than 255 after the trim.
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _ExternalKey = value.Trim Then Exit Property

            _ExternalKey = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Arten() As String
        Get
            Return _Arten
        End Get
        Set(ByVal value As String)
            ' Unlike most text setters, Arten has no length limit; it is only trimmed.
            If _Arten = value.Trim Then Exit Property
            _Arten = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Software() As String
        Get
            Return _Software
        End Get
        Set(ByVal value As String)
            If _Software = value.Trim Then Exit Property
            _Software = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property ID_Anrede() As Integer
        Get
            Return _ID_Anrede
        End Get
        Set(ByVal value As Integer)
            If _ID_Anrede = value Then Exit Property
            _ID_Anrede = value
            _HasChanges = True
        End Set
    End Property

    Public Property Code_Beringer() As String
        Get
            Return _Code_Beringer
        End Get
        Set(ByVal value As String)
            ' Cuts to four characters before trimming: " AB12" becomes " AB1" and is stored as
            ' "AB1".
            If value.Length > 4 Then value = value.Substring(0, 4)
            If _Code_Beringer = value.Trim Then Exit Property
            _Code_Beringer = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Institution() As String
        Get
            Return _Institution
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Institution = value.Trim Then Exit Property
            _Institution = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property AdresseAlternativ() As String
        Get
            Return _AdresseAlternativ
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _AdresseAlternativ = value.Trim Then Exit Property
            _AdresseAlternativ = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Gebutsdatum() As Nullable(Of DateTime)
        Get
            Return _Geburtsdatum
        End Get
        Set(value As Nullable(Of Date))
            ' 1900-01-01 is treated as "no date". When value is Nothing, this comparison gives
            ' Nothing, the If does not fire, and the Nothing branch below handles it.
            If value = New Date(1900, 1, 1) Then value = Nothing

            If value Is Nothing Then
                If _Geburtsdatum Is Nothing = False Then
                    _HasChanges = True
                    _Geburtsdatum = Nothing
                End If
            Else
                If _Geburtsdatum Is Nothing Then
                    _HasChanges = True
                    _Geburtsdatum = value
                Else
                    ' Both sides have values here, so only a real date difference sets
                    ' _HasChanges.
                    If _Geburtsdatum.Value <> value.Value Then
                        _HasChanges = True
                        _Geburtsdatum = value
                    End If
                End If
            End If

            ' Any stored year before 1753 is discarded after assignment. Example: assigning
            ' 1700-05-01 to an empty field stores it, then clears it again, so the field stays
            ' Nothing but _HasChanges is left True.
            If _Geburtsdatum.HasValue Then
                If _Geburtsdatum.Value.Year < 1753 Then
                    _HasChanges = True
                    _Geburtsdatum = Nothing
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property GUID_Beobachter_Adressat() As String
        Get
            ' Computed again on each read from the GUID, person type and addressing mode, so
            ' changing ID_Personentyp or ID_Adressierung can change the result.
            Return Functions.GetGUID_Beobachter_Adressat(GUID_Beobachter, ID_Personentyp, ID_Adressierung)
        End Get
    End Property

    Public Property GUID_Import() As String
        Get
            Return FormatGUID_Std(_GUID_Import)
        End Get
        Set(ByVal value As String)
            ' An all-zero GUID is stored as "", so the empty GUID and "" count as equal.
            ' GUID_Equal keeps differences in GUID formatting from counting as a change.
            If GUID_Equal(value, Guid.Empty.ToString) Then value = ""

            If GUID_Equal(_GUID_Import, value) Then Exit Property
            _GUID_Import = value
            _HasChanges = True
        End Set
    End Property

    Public Property GUID_VerweisBeobachter() As String
        Get
            Return FormatGUID_Std(_GUID_VerweisBeobachter)
        End Get
        Set(ByVal value As String)
            If GUID_Equal(value, Guid.Empty.ToString) Then value = ""

            If GUID_Equal(_GUID_VerweisBeobachter, value) Then Exit Property
            _GUID_VerweisBeobachter = value
            _HasChanges = True
            ' Changing the referenced person also marks the addressing as changed; ID_Mitteilung
            ' and ID_Adressierung do the same.
            _HasChangesAdressierung = True
        End Set
    End Property

    Public Property GUID_Ansprechberinger() As String
        Get
            Return FormatGUID_Std(_GUID_Ansprechberinger)
        End Get
        Set(ByVal value As String)
            If GUID_Equal(value, Guid.Empty.ToString) Then value = ""

            If GUID_Equal(_GUID_Ansprechberinger, value) Then Exit Property
            _GUID_Ansprechberinger = value
            _HasChanges = True
        End Set
    End Property

    Public Property GUID_Region() As String
        Get
            Return FormatGUID_Std(_GUID_Region)
        End Get
        Set(ByVal value As String)
            If GUID_Equal(value, Guid.Empty.ToString) Then value = ""

            If GUID_Equal(_GUID_Region, value) Then Exit Property
            _GUID_Region = value
            _HasChanges = True
        End Set
    End Property

    Public Property Namenszusatz() As String
        Get
            Return _Namenszusatz
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Namenszusatz = value.Trim Then Exit Property
            _Namenszusatz = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Euring() As String
        Get
            Return _Euring
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Euring = value.Trim Then Exit Property
            _Euring = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Inschrift() As String
        Get
            Return _Inschrift
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Inschrift = value.Trim Then Exit Property
            _Inschrift = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Verweis_Zentrale() As String
        Get
            Return _Verweis_Zentrale
        End Get
        Set(ByVal value As String)
            ' Upper-cases, cuts to three characters, then trims: " ab" becomes " AB" and is stored
            ' as "AB".
            value = value.ToUpper
            If value.Length > 3 Then value = value.Substring(0, 3)
            If _Verweis_Zentrale = value.Trim Then Exit Property
            _Verweis_Zentrale = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Alias_Zentrale() As String
        Get
            Return _Alias_Zentrale
        End Get
        Set(ByVal value As String)
            value = value.ToUpper
            If value.Length > 3 Then value = value.Substring(0, 3)
            If _Alias_Zentrale = value.Trim Then Exit Property
            _Alias_Zentrale = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Zentrale() As String
        Get
            ' The getter upper-cases as well, so values written straight into the field still come
            ' out in upper case.
            Return _Zentrale.ToUpper
        End Get
        Set(ByVal value As String)
            value = value.ToUpper
            If value.Length > 3 Then value = value.Substring(0, 3)
            If _Zentrale = value.Trim Then Exit Property
            _Zentrale = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Fax = value.Trim Then Exit Property
            _Fax = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Beringergemeinschaft() As String
        Get
            Return _Beringergemeinschaft
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Beringergemeinschaft = value.Trim Then Exit Property
            _Beringergemeinschaft = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Ansprechberinger() As String
        Get
            Return _Ansprechberinger
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Ansprechberinger = value.Trim Then Exit Property
            _Ansprechberinger = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Beobachter() As String
        Get
            Return _Beobachter
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Beobachter = value.Trim Then Exit Property
            _Beobachter = value.Trim
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Builds "Salutation First Last" using the German salutation. Example: "Herr", "Max" and an
    ''' empty surname give "Herr Max " after concatenation, trimmed to "Herr Max". If every part is
    ''' blank, the free-text Beobachter value is returned instead.
    ''' </summary>
    Public ReadOnly Property Beobachter_Name_With_Anrede() As String
        Get
            Dim _Retval As String = _Nachname.Trim
            If _Vorname.Trim <> "" Then _Retval = _Vorname & " " & _Retval
            Dim Anrede = Me.Anrede
            If Anrede.Trim <> "" Then _Retval = Anrede & " " & _Retval
            If _Retval.Trim <> "" Then Return _Retval.Trim Else Return _Beobachter.Trim
        End Get
    End Property

    ''' <summary>
    ''' Same as Beobachter_Name_With_Anrede without the salutation, with the same fallback to
    ''' Beobachter when both names are blank.
    ''' </summary>
    Public ReadOnly Property Beobachter_Name() As String
        Get
            Dim _Retval As String = _Nachname.Trim
            If _Vorname.Trim <> "" Then _Retval = _Vorname & " " & _Retval
            If _Retval.Trim <> "" Then Return _Retval.Trim Else Return _Beobachter.Trim
        End Get
    End Property

    Public Property Bemerkung() As String
        Get
            Return _Bemerkung
        End Get
        Set(ByVal value As String)
            If _Bemerkung = value.Trim Then Exit Property
            _Bemerkung = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property ID_Personentyp() As clsEnums.ePersonentyp
        Get
            Return _ID_Personentyp
        End Get
        Set(ByVal value As clsEnums.ePersonentyp)
            If _ID_Personentyp = value Then Exit Property

            ' The BatBase person types need the BatBase edit right; without it, the assignment is
            ' ignored and no change is flagged.
            If value = clsEnums.ePersonentyp.BatBase_Beringer And _App.UserRights.AllowEditBatBaseOrte = False Then Exit Property
            If value = clsEnums.ePersonentyp.BatBase_Finder And _App.UserRights.AllowEditBatBaseOrte = False Then Exit Property

            If value = clsEnums.ePersonentyp.BirdBase_Beringer And _App.UserRights.AllowEditBirdBaseOrte = False Then Exit Property
            ' Evaluates as "edition is not BirdBase and the user lacks the BirdBase edit right". A
            ' BirdBase edition may therefore always set BirdBase_Finder, while BirdBase_Beringer
            ' and BirdBase_Zentrale always need the right. Types not listed here are not
            ' restricted.
            If value = clsEnums.ePersonentyp.BirdBase_Finder And (_App.Version.AppEdition = clsEnums.eAppEdition.BirdBase = False And _App.UserRights.AllowEditBirdBaseOrte = False) Then Exit Property
            If value = clsEnums.ePersonentyp.BirdBase_Zentrale And _App.UserRights.AllowEditBirdBaseOrte = False Then Exit Property

            _ID_Personentyp = value
            _HasChanges = True
        End Set
    End Property

    Public ReadOnly Property Personentyp() As String
        Get
            ' Text comes from the enum's description rather than from the database.
            Return clsEnums.GetEnumDescription(ID_Personentyp)
        End Get
    End Property

    Public Property ID_BeringerStatus() As Integer
        Get
            Return _ID_BeringerStatus
        End Get
        Set(ByVal value As Integer)
            If _ID_BeringerStatus = value Then Exit Property
            _ID_BeringerStatus = value
            _HasChanges = True
        End Set
    End Property

    Public Property ID_Mitteilung() As Integer
        Get
            Return _ID_Mitteilung
        End Get
        Set(ByVal value As Integer)
            If _ID_Mitteilung = value Then Exit Property
            _ID_Mitteilung = value
            _HasChanges = True
            _HasChangesAdressierung = True
        End Set
    End Property

    Public Property ID_Aktivitaet() As Integer
        Get
            Return _ID_Aktivitaet
        End Get
        Set(ByVal value As Integer)
            If _ID_Aktivitaet = value Then Exit Property
            _ID_Aktivitaet = value
            _HasChanges = True
        End Set
    End Property

    Public Property ID_Sprache() As clsEnums.eSprache
        Get
            ' A zero language is replaced by German and written back to the field, without setting
            ' _HasChanges.
            If _ID_Sprache = 0 Then _ID_Sprache = clsEnums.eSprache.German
            Return _ID_Sprache
        End Get
        Set(ByVal value As clsEnums.eSprache)
            If _ID_Sprache = value Then Exit Property
            _ID_Sprache = value
            _HasChanges = True
        End Set
    End Property

    Public Property ID_Adressierung() As clsEnums.eAdressierung
        Get
            Return _ID_Adressierung
        End Get
        Set(ByVal value As clsEnums.eAdressierung)
            If _ID_Adressierung = value Then Exit Property
            _ID_Adressierung = value
            _HasChanges = True
            ' Addressing changes feed HasChangesAdressierung and also change the result of
            ' GUID_Beobachter_Adressat.
            _HasChangesAdressierung = True
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return _RefID
        End Get
        Set(ByVal value As Integer)
            If _RefID = value Then Exit Property
            _RefID = value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag() As Boolean
        Get
            Return _Flag
        End Get
        Set(ByVal value As Boolean)
            If _Flag = value Then Exit Property
            _Flag = value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag_Deleted() As Boolean
        Get
            Return _Flag_Deleted
        End Get
        Set(ByVal value As Boolean)
            If _Flag_Deleted = value Then Exit Property
            _Flag_Deleted = value
            _HasChanges = True
        End Set
    End Property

    Public Property NewID() As Integer
        Get
            Return _NewID
        End Get
        Set(ByVal value As Integer)
            If _NewID = value Then Exit Property
            _NewID = value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag_Visible() As Boolean
        Get
            Return _Flag_Visible
        End Get
        Set(ByVal value As Boolean)
            If _Flag_Visible = value Then Exit Property
            _Flag_Visible = value
            _HasChanges = True
        End Set
    End Property

    Public Property Vorname() As String
        Get
            Return _Vorname
        End Get
        Set(ByVal value As String)
            ' Same pattern as the other name fields: cut to 255 characters, trim, and flag a
            ' change only when the stored text differs.
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Vorname = value.Trim Then Exit Property
            _Vorname = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Region() As String
        Get
            Return _Region
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Region = value.Trim Then Exit Property
            _Region = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Nachname() As String
        Get
            Return _Nachname
        End Get
        Set(ByVal value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _Nachname = value.Trim Then Exit Property
            _Nachname = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property PLZ() As String
        Get
            Return _PLZ
        End Get
        Set(ByVal value As String)
            ' Postal code is kept as text with the 255-character limit, so leading zeros and
            ' letters survive.
            If value.Length > 255 Then value = value.Substring(0, 255)
            If _PLZ = value.Trim Then Exit Property
            _PLZ = value.Trim
            _HasChanges = True
        End Set
    End Property


End Class
