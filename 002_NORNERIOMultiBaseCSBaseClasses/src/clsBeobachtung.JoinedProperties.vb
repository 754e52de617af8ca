' Resolves the foreign keys of an observation record into readable names and turns typed names
' back into keys. Each getter takes an integer ID or GUID field, fetches the matching text with
' one DLookup on the shared OLE DB connection and transaction, and caches it in a backing field,
' so the query is skipped while that field is not Nothing. Setters do the reverse: they look the
' trimmed text up and assign the found key through the key property, and do not write the cached
' name themselves. For ID-keyed lookups, text that matches no row is silently ignored. For the
' GUID-keyed people, origin and collection names, unmatched text is kept in _JoinChanges, the GUID
' is blanked and _HasChanges is set, and the getter then returns that pending text ahead of any
' cached name.
Option Explicit On
Option Strict On

Imports System.Collections.Generic

Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components


Partial Public Class clsBeobachtung

#Region "Variables"

#End Region

#Region "Properties"

#Region "Dependancy Properties"

#End Region

#Region "Joinded Properties"

#End Region

#End Region

#Region "Get-Set"

#Region "Kategorie"
    ''' <summary>
    ''' Read-only name for _ID_Kategorie. NZ turns a missing row into "", and because "" is not
    ''' Nothing, a key with no row is cached as empty text and is not queried again on later reads.
    ''' </summary>
    Public ReadOnly Property Kategorie() As String
        Get
            ' FillJoinData runs on every read, before the cache test, so the DLookup below only
            ' fires if the backing field is still Nothing afterwards.
            FillJoinData()
            ' The integer key is concatenated into the criterion as a number, so _ID_Kategorie = 7
            ' gives "ID_Kategorie=7".
            If _Kategorie Is Nothing Then _Kategorie = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kategorie", "tblKategorie", "ID_Kategorie=" & _ID_Kategorie, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Kategorie
        End Get
    End Property
#End Region

#Region "Toleranz"
    ''' <summary>
    ''' Text side of _ID_Toleranz. Reads follow the same cache rule as Kategorie, and writes are
    ''' resolved to an ID.
    ''' </summary>
    Public Property Toleranz() As String
        Get
            FillJoinData()
            If _Toleranz Is Nothing Then _Toleranz = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Toleranz", "tblToleranz", "ID_Toleranz=" & _ID_Toleranz, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Toleranz
        End Get
        Set(ByVal Value As String)
            ' When the record carries a non-blank _GUID_Ort and Flag_Basisort is False, the
            ' assignment is dropped without any lookup or change flag.
            If _GUID_Ort.Trim <> "" And Not Flag_Basisort Then Exit Property
            ' Both sides are trimmed before comparing, so assigning " eng " over a cached "eng"
            ' does nothing. With no cached name, every assignment is looked up.
            If _Toleranz Is Nothing OrElse Not _Toleranz.Trim = Value.Trim Then
                Dim tmpID As Integer
                ' The Access branch wraps both sides in UPPER, so "ENG" finds "eng". The other
                ' branch compares with plain "=", so case handling there is left to the database.
                ' Doubling single quotes keeps a value such as O'Brien inside the SQL literal as
                ' 'O''Brien'.
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Toleranz", "tblToleranz", "UPPER(Toleranz)=UPPER('" & Value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Toleranz", "tblToleranz", "Toleranz='" & Value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select
                ' NZ maps "no row" to 0, so only a positive ID is taken. Unknown text leaves the
                ' current key untouched and raises nothing here.
                If tmpID > 0 Then
                    ' Assigned through the ID_Toleranz property rather than the field, so whatever
                    ' that property does on change runs here as well.
                    ID_Toleranz = tmpID
                End If
            End If
        End Set
    End Property
#End Region

#Region "Alter"
    ''' <summary>
    ''' Same pattern as Toleranz, but it reads the Altersdefinition column of tblAlter and has no
    ''' location check in the setter.
    ''' </summary>
    Public Property Alter() As String
        Get
            FillJoinData()
            If _Alter Is Nothing Then _Alter = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Altersdefinition", "tblAlter", "ID_Alter=" & _ID_Alter, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Alter
        End Get
        Set(ByVal Value As String)
            ' Trimmed comparison against the cached name. A missing cache always leads to a
            ' lookup.
            If _Alter Is Nothing OrElse Not _Alter.Trim = Value.Trim Then
                Dim tmpID As Integer
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Alter", "tblAlter", "UPPER(Altersdefinition)=UPPER('" & Value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Alter", "tblAlter", "Altersdefinition='" & Value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select
                ' An age definition that is not found leaves _ID_Alter as it was.
                If tmpID > 0 Then
                    ID_Alter = tmpID
                End If
            End If
        End Set
    End Property
#End Region

#Region "Qualitaet"
    ''' <summary>
    ''' Same ID-to-text pattern, keyed by _ID_Qualitaet.
    ''' </summary>
    Public Property Qualitaet() As String
        Get
            ' Unlike the other getters here, FillJoinData is called only while _IsJoinDataFilled
            ' is False.
            If Not _IsJoinDataFilled Then
                FillJoinData()
            End If
            If _Qualitaet Is Nothing Then _Qualitaet = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Qualitaet", "tblQualitaet", "ID_Qualitaet=" & _ID_Qualitaet, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Qualitaet
        End Get
        Set(ByVal Value As String)
            ' Text equal to the cached name after trimming skips the lookup.
            If _Qualitaet Is Nothing OrElse Not _Qualitaet.Trim = Value.Trim Then
                Dim tmpID As Integer
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Qualitaet", "tblQualitaet", "UPPER(Qualitaet)=UPPER('" & Value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Qualitaet", "tblQualitaet", "Qualitaet='" & Value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select
                ' Only a positive ID found by the lookup replaces the current quality key.
                If tmpID > 0 Then
                    ID_Qualitaet = tmpID
                End If
            End If
        End Set
    End Property
#End Region

#Region "Beobachter"
    ''' <summary>
    ''' Observer name keyed by _GUID_Beobachter. A name not found in tblBeobachter is held as
    ''' pending text instead of being dropped.
    ''' </summary>
    Public Property Beobachter() As String
        Get
            FillJoinData()
            ' Pending unmatched text wins over the cached name. It is returned trimmed, and no
            ' lookup is made while it exists.
            If _JoinChanges.ContainsKey("Beobachter") Then
                Return _JoinChanges.Item("Beobachter").ToString().Trim()
            End If
            ' The criterion is built by FormatGUID from the stored GUID and the connection.
            ' Whatever this returns, including "" from NZ, is cached until the field is reset.
            If _Beobachter Is Nothing Then _Beobachter = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Beobachter
        End Get
        Set(ByVal Value As String)
            ' With no name loaded yet, every assignment triggers a lookup and marks the record
            ' changed, even if the name would equal the stored one. Once a name is cached,
            ' only a trimmed difference or a pending typed name does.
            If _Beobachter Is Nothing Then
                ' A match counts only when the clsBeobachter built from the trimmed name reports
                ' an ID_Beobachter above 0.
                Dim StrWert As New clsBeobachter(_App, Value.ToString().Trim(), "", "")
                If StrWert.ID_Beobachter > 0 Then
                    ' On a match, any earlier pending text is discarded, so the getter falls back
                    ' to the cached or looked-up name for the new GUID.
                    If _JoinChanges.ContainsKey("Beobachter") Then _JoinChanges.Remove("Beobachter")
                    Me.GUID_Beobachter = FormatGUID_Std(StrWert.GUID_Beobachter)
                Else
                    ' The old entry is removed before Add, because adding a key that already
                    ' exists throws.
                    If _JoinChanges.ContainsKey("Beobachter") Then
                        _JoinChanges.Remove("Beobachter")
                    End If
                    _JoinChanges.Add("Beobachter", Value.Trim())
                    ' The GUID is cleared through the field, not the property, so the record keeps
                    ' no observer key while the typed name is pending.
                    _GUID_Beobachter = ""
                End If
                _HasChanges = True
            Else
                ' A pending entry forces a new lookup even for identical text. For example, cached
                ' "Meier" with pending "Mueller": assigning "Meier" is resolved again, the pending
                ' entry is removed and the GUID is set.
                If Not _Beobachter.Trim = Value.Trim() OrElse _JoinChanges.ContainsKey("Beobachter") Then
                    Dim StrWert As New clsBeobachter(_App, Value.ToString().Trim(), "", "")
                    ' Same match or pending handling as the branch for a missing cache above.
                    If StrWert.ID_Beobachter > 0 Then
                        If _JoinChanges.ContainsKey("Beobachter") Then _JoinChanges.Remove("Beobachter")
                        Me.GUID_Beobachter = FormatGUID_Std(StrWert.GUID_Beobachter)
                    Else
                        If _JoinChanges.ContainsKey("Beobachter") Then
                            _JoinChanges.Remove("Beobachter")
                        End If
                        _JoinChanges.Add("Beobachter", Value.Trim())
                        _GUID_Beobachter = ""
                    End If
                    ' The change flag is set whether the name matched or stayed pending.
                    _HasChanges = True
                End If
            End If
        End Set
    End Property
#End Region

#Region "Verhalten"
    ''' <summary>
    ''' Behaviour text keyed by _ID_Verhalten, read with the usual cache rule.
    ''' </summary>
    Public Property Verhalten() As String
        Get
            FillJoinData()
            If _Verhalten Is Nothing Then _Verhalten = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Verhalten", "tblVerhalten", "ID_Verhalten=" & _ID_Verhalten, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Verhalten
        End Get
        Set(ByVal Value As String)
            ' Trimmed comparison, with a lookup only on a difference or when nothing is cached.
            If _Verhalten Is Nothing OrElse Not _Verhalten.Trim = Value.Trim Then
                Dim tmpID As Integer
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
                        ' The criterion matches either the full text or the Kuerzel column, so an
                        ' abbreviation assigned here resolves to the same ID as its long form.
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Verhalten", "tblVerhalten", "UPPER(Verhalten)=UPPER('" & Value.Trim.Replace("'", "''") & "') OR UPPER(Kuerzel)=UPPER('" & Value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Verhalten", "tblVerhalten", "Verhalten='" & Value.Trim.Replace("'", "''") & "' OR Kuerzel='" & Value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select
                ' Text matching neither column leaves _ID_Verhalten unchanged.
                If tmpID > 0 Then
                    ID_Verhalten = tmpID
                End If
            End If
        End Set
    End Property
#End Region

#Region "Reproduktion"
    ''' <summary>
    ''' Reproduction text keyed by _ID_Reproduktion.
    ''' </summary>
    Public Property Reproduktion() As String
        Get
            FillJoinData()
            If _Reproduktion Is Nothing Then _Reproduktion = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Reproduktion=" & _ID_Reproduktion, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Reproduktion
        End Get
        Set(ByVal Value As String)
            ' As with Verhalten, an unchanged trimmed value skips the lookup.
            If _Reproduktion Is Nothing OrElse Not _Reproduktion.Trim = Value.Trim Then
                Dim tmpID As Integer
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
                        ' Full name or Kuerzel is accepted, case-insensitively on Access and by
                        ' plain equality elsewhere.
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "UPPER(Reproduktion)=UPPER('" & Value.Trim.Replace("'", "''") & "') OR UPPER(Kuerzel)=UPPER('" & Value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "Reproduktion='" & Value.Trim.Replace("'", "''") & "' OR Kuerzel='" & Value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select
                ' Only a positive ID from the lookup reaches the ID_Reproduktion property.
                If tmpID > 0 Then
                    ID_Reproduktion = tmpID
                End If
            End If
        End Set
    End Property
#End Region

#Region "Nachweistyp"
    ''' <summary>
    ''' Evidence type text keyed by _ID_Nachweistyp.
    ''' </summary>
    Public Property Nachweistyp() As String
        Get
            FillJoinData()
            If _Nachweistyp Is Nothing Then _Nachweistyp = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Nachweistyp", "tblNachweistyp", "ID_Nachweistyp=" & _ID_Nachweistyp, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            Return _Nachweistyp
        End Get
        Set(ByVal Value As String)
            ' The lookup runs only when the trimmed text differs from the cached name or no name
            ' is cached.
            If _Nachweistyp Is Nothing OrElse Not _Nachweistyp.Trim = Value.Trim Then
                Dim tmpID As Integer
                Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eAccess, Enums.eDBMS.eAccess
                        ' Long name or Kuerzel, matched the same way as in Verhalten and
                        ' Reproduktion.
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Nachweistyp", "tblNachweistyp", "UPPER(Nachweistyp)=UPPER('" & Value.Trim.Replace("'", "''") & "') OR UPPER(Kuerzel)=UPPER('" & Value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        tmpID = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Nachweistyp", "tblNachweistyp", "Nachweistyp='" & Value.Trim.Replace("'", "''") & "' OR Kuerzel='" & Value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select
                ' No match leaves _ID_Nachweistyp untouched, and no change flag is set.
                If tmpID > 0 Then
                    ID_Nachweistyp = tmpID
                End If
            End If
        End Set
    End Property
#End Region

#Region "Herkunft"
    ''' <summary>
    ''' Origin name keyed by _GUID_Herkunft. Unknown names are kept pending in _JoinChanges, as for
    ''' Beobachter.
    ''' </summary>
    Public Property Herkunft() As String
        Get
            FillJoinData()
            ' Pending typed origin text is returned before the cache or the database is consulted.
            If _JoinChanges.ContainsKey("Herkunft") Then
                Return _JoinChanges.Item("Herkunft").ToString.Trim
            End If
            If _Herkunft Is Nothing Then
                ' Runs only when nothing is pending and nothing is cached.
                _Herkunft = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Herkunft", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _Herkunft
        End Get
        Set(ByVal Value As String)
            ' With no cached origin, every assignment resolves the name and sets _HasChanges, even
            ' if the text would equal the stored one.
            If _Herkunft Is Nothing Then
                ' clsHerkunft is built from the trimmed name plus one empty string, and an
                ' ID_Herkunft above 0 means the origin exists.
                Dim StrWert As New clsHerkunft(_App, Value.ToString().Trim(), "")
                If StrWert.ID_Herkunft > 0 Then
                    If _JoinChanges.ContainsKey("Herkunft") Then _JoinChanges.Remove("Herkunft")
                    Me.GUID_Herkunft = FormatGUID_Std(StrWert.GUID_Herkunft)
                Else
                    If _JoinChanges.ContainsKey("Herkunft") Then
                        _JoinChanges.Remove("Herkunft")
                    End If
                    ' The unmatched text is stored trimmed after any older entry is removed, and
                    ' the GUID field is blanked directly.
                    _JoinChanges.Add("Herkunft", Value.Trim())
                    _GUID_Herkunft = ""
                End If
                _HasChanges = True
            Else
                ' A pending entry forces the lookup again even if the text equals the cached name.
                If Not _Herkunft.Trim = Value.Trim OrElse _JoinChanges.ContainsKey("Herkunft") Then
                    Dim StrWert As New clsHerkunft(_App, Value.ToString().Trim(), "")
                    If StrWert.ID_Herkunft > 0 Then
                        If _JoinChanges.ContainsKey("Herkunft") Then _JoinChanges.Remove("Herkunft")
                        Me.GUID_Herkunft = FormatGUID_Std(StrWert.GUID_Herkunft)
                    Else
                        If _JoinChanges.ContainsKey("Herkunft") Then
                            _JoinChanges.Remove("Herkunft")
                        End If
                        _JoinChanges.Add("Herkunft", Value.Trim())
                        _GUID_Herkunft = ""
                    End If
                    ' The record is marked changed whichever way the lookup went.
                    _HasChanges = True
                End If
            End If
        End Set
    End Property
#End Region

#Region "GeprueftVon"
    ''' <summary>
    ''' Name of the checker, keyed by _GUID_GeprueftVon but looked up in tblBeobachter, so it draws
    ''' on the same people as Beobachter.
    ''' </summary>
    Public Property GeprueftVon() As String
        Get
            FillJoinData()
            ' Pending unmatched checker text takes precedence over the cached name.
            If _JoinChanges.ContainsKey("GeprueftVon") Then
                Return _JoinChanges.Item("GeprueftVon").ToString.Trim
            End If
            If _GeprueftVon Is Nothing Then
                ' Queries the Beobachter column for the checker's GUID.
                _GeprueftVon = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_GeprueftVon, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _GeprueftVon
        End Get
        Set(ByVal Value As String)
            If _GeprueftVon Is Nothing Then
                ' Resolved through clsBeobachter. The found GUID_Beobachter becomes
                ' GUID_GeprueftVon.
                Dim StrWert As New clsBeobachter(_App, Value.ToString().Trim(), "", "")
                If StrWert.ID_Beobachter > 0 Then
                    If _JoinChanges.ContainsKey("GeprueftVon") Then _JoinChanges.Remove("GeprueftVon")
                    Me.GUID_GeprueftVon = FormatGUID_Std(StrWert.GUID_Beobachter)
                Else
                    If _JoinChanges.ContainsKey("GeprueftVon") Then
                        _JoinChanges.Remove("GeprueftVon")
                    End If
                    ' An unknown checker is kept as trimmed pending text, and _GUID_GeprueftVon is
                    ' blanked through the field.
                    _JoinChanges.Add("GeprueftVon", Value.Trim())
                    _GUID_GeprueftVon = ""
                End If
                _HasChanges = True
            Else
                ' A new lookup runs on a trimmed difference or when text is already pending.
                If Not _GeprueftVon.Trim = Value.Trim OrElse _JoinChanges.ContainsKey("GeprueftVon") Then
                    Dim StrWert As New clsBeobachter(_App, Value.ToString().Trim(), "", "")
                    If StrWert.ID_Beobachter > 0 Then
                        If _JoinChanges.ContainsKey("GeprueftVon") Then _JoinChanges.Remove("GeprueftVon")
                        Me.GUID_GeprueftVon = FormatGUID_Std(StrWert.GUID_Beobachter)
                    Else
                        If _JoinChanges.ContainsKey("GeprueftVon") Then
                            _JoinChanges.Remove("GeprueftVon")
                        End If
                        _JoinChanges.Add("GeprueftVon", Value.Trim())
                        _GUID_GeprueftVon = ""
                    End If
                    ' The change flag is set on both outcomes.
                    _HasChanges = True
                End If
            End If
        End Set
    End Property
#End Region

#Region "Bestimmer"
    ''' <summary>
    ''' Name of the identifier, keyed by _GUID_Bestimmer and also looked up in tblBeobachter.
    ''' </summary>
    Public Property Bestimmer() As String
        Get
            FillJoinData()
            ' Pending typed text for this slot is returned first.
            If _JoinChanges.ContainsKey("Bestimmer") Then
                Return _JoinChanges.Item("Bestimmer").ToString.Trim
            End If
            If _Bestimmer Is Nothing Then
                ' Uses the Beobachter column with _GUID_Bestimmer as the key.
                _Bestimmer = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_Bestimmer, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _Bestimmer
        End Get
        Set(ByVal Value As String)
            If _Bestimmer Is Nothing Then
                ' A person found via clsBeobachter supplies the GUID stored in GUID_Bestimmer.
                Dim StrWert As New clsBeobachter(_App, Value.ToString().Trim(), "", "")
                If StrWert.ID_Beobachter > 0 Then
                    If _JoinChanges.ContainsKey("Bestimmer") Then _JoinChanges.Remove("Bestimmer")
                    Me.GUID_Bestimmer = FormatGUID_Std(StrWert.GUID_Beobachter)
                Else
                    If _JoinChanges.ContainsKey("Bestimmer") Then
                        _JoinChanges.Remove("Bestimmer")
                    End If
                    ' Unmatched text replaces any older pending entry, and the key field is
                    ' emptied.
                    _JoinChanges.Add("Bestimmer", Value.Trim())
                    _GUID_Bestimmer = ""
                End If
                _HasChanges = True
            Else
                ' The same forced re-resolution applies while a pending entry exists.
                If Not _Bestimmer.Trim = Value.Trim OrElse _JoinChanges.ContainsKey("Bestimmer") Then
                    Dim StrWert As New clsBeobachter(_App, Value.ToString().Trim(), "", "")
                    If StrWert.ID_Beobachter > 0 Then
                        If _JoinChanges.ContainsKey("Bestimmer") Then _JoinChanges.Remove("Bestimmer")
                        Me.GUID_Bestimmer = FormatGUID_Std(StrWert.GUID_Beobachter)
                    Else
                        If _JoinChanges.ContainsKey("Bestimmer") Then
                            _JoinChanges.Remove("Bestimmer")
                        End If
                        _JoinChanges.Add("Bestimmer", Value.Trim())
                        _GUID_Bestimmer = ""
                    End If
                    _HasChanges = True
                End If
            End If
        End Set
    End Property
#End Region

#Region "Sammlung"
    ''' <summary>
    ''' Collection name keyed by _GUID_Sammlung, with the same pending-text handling for names that
    ''' are not found.
    ''' </summary>
    Public Property Sammlung() As String
        Get
            FillJoinData()
            ' Pending collection text overrides the cache.
            If _JoinChanges.ContainsKey("Sammlung") Then
                Return _JoinChanges.Item("Sammlung").ToString.Trim
            End If
            If _Sammlung Is Nothing Then
                _Sammlung = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Sammlung", "tblSammlung", "GUID_Sammlung=" & FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _Sammlung
        End Get
        Set(ByVal Value As String)
            If _Sammlung Is Nothing Then
                ' clsSammlung is built from the trimmed name and one empty string, and ID_Sammlung
                ' above 0 means a match.
                Dim StrWert As New clsSammlung(_App, Value.ToString().Trim(), "")
                If StrWert.ID_Sammlung > 0 Then
                    If _JoinChanges.ContainsKey("Sammlung") Then _JoinChanges.Remove("Sammlung")
                    Me.GUID_Sammlung = FormatGUID_Std(StrWert.GUID_Sammlung)
                Else
                    If _JoinChanges.ContainsKey("Sammlung") Then
                        _JoinChanges.Remove("Sammlung")
                    End If
                    ' Trimmed unmatched text goes into _JoinChanges, and _GUID_Sammlung is cleared
                    ' through the field.
                    _JoinChanges.Add("Sammlung", Value.Trim())
                    _GUID_Sammlung = ""
                End If
                _HasChanges = True
            Else
                ' A lookup runs on a trimmed difference or when a pending entry exists.
                If Not _Sammlung.Trim = Value.Trim OrElse _JoinChanges.ContainsKey("Sammlung") Then
                    Dim StrWert As New clsSammlung(_App, Value.ToString().Trim(), "")
                    If StrWert.ID_Sammlung > 0 Then
                        If _JoinChanges.ContainsKey("Sammlung") Then _JoinChanges.Remove("Sammlung")
                        Me.GUID_Sammlung = FormatGUID_Std(StrWert.GUID_Sammlung)
                    Else
                        If _JoinChanges.ContainsKey("Sammlung") Then
                            _JoinChanges.Remove("Sammlung")
                        End If
                        _JoinChanges.Add("Sammlung", Value.Trim())
                        _GUID_Sammlung = ""
                    End If
                    ' The record is flagged changed on match and on no match.
                    _HasChanges = True
                End If
            End If
        End Set
    End Property
#End Region

#Region "Datenbankherkunft"
    ''' <summary>
    ''' Read-only source-database name keyed by _GUID_Datenbankherkunft. It has no setter and no
    ''' pending-text path.
    ''' </summary>
    Public ReadOnly Property Datenbankherkunft() As String
        Get
            FillJoinData()
            ' Looked up once and then served from the cache, including an empty result from NZ.
            If _Datenbankherkunft Is Nothing Then
                _Datenbankherkunft = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Datenbankherkunft", "tblDatenbankherkunft", "GUID_Datenbankherkunft=" & FormatGUID(_GUID_Datenbankherkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _Datenbankherkunft
        End Get
    End Property
#End Region

#End Region

End Class
