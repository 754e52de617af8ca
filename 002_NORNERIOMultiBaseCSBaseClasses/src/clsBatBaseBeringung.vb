' Loads, edits and saves one record of tblDaten that carries a ring number, identified by its GUID
' key. The record is read by ReadFromDatabase when an instance is built with a key or when
' GUID_Daten changes, and ClearData first resets every field to its default. Store checks the ring
' number against existing records, copies the fields into a reused clsBeobachtung that does the
' actual write, then saves the Zusatz data under the same key and, for new records only, fills a
' clsBatBaseDataNotice. Display values such as Beobachter or Ortsbezeichnung are not cached and
' run a database lookup on each read.
Option Explicit On

Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsBatBaseBeringung

#Region "CLASSES"
    ''' <summary>
    ''' Created lazily by RingNummerFunctions from the current _App, and set back to Nothing when
    ''' Application changes.
    ''' </summary>
    Private _RingNummerFunctions As clsRingNummerFunctions = Nothing
    Private _App As clsApplication

    ''' <summary>
    ''' Kept between Store calls and re-pointed at the current key, rather than rebuilt on each
    ''' save.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing
    ''' <summary>
    ''' Created on the first Store of a new record and filled only for records that had no key
    ''' before saving.
    ''' </summary>
    Private _BatBaseDataNotice As clsBatBaseDataNotice = Nothing
#End Region


#Region "MM-DATEN"
    Private _Masse As Double? = Nothing
    Private _LenUnterarm As Double? = Nothing
#End Region

#Region "BB-DATEN"
    ''' <summary>
    ''' Loaded lazily by Zusatz and dropped whenever the record is reread or the key changes, so it
    ''' never keeps data from another record.
    ''' </summary>
    Private _Zusatz As clsBeobachtungZusatz = Nothing
#End Region

#Region "FELDER"
    ''' <summary>
    ''' Cache for Art, rebuilt when ID_Art no longer matches it.
    ''' </summary>
    Private _Art As clsArt = Nothing

    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Stored without dots or spaces; only the constructor, ReadFromDatabase and the
    ''' SetNewRingnummer functions write it.
    ''' </summary>
    Private _Ringnummer As String = ""

    Public Property Datum As Date? = Nothing

    Public Property ID_Art As Integer = 0

    Public Property ID_Alter As Integer = 0

    Public Property GUID_Ort As String = ""

    Public Property GUID_Beobachter As String = ""

    Public Property xWGS84 As Double = 0.0

    Public Property yWGS84 As Double = 0.0

    Public Property Bemerkung As String = ""

    Public Property RefID As Integer = 0

    Public Property ID_Habitat As Integer = 0

    Public Property ID_Verwendung As Integer = 0

    Public Property ID_Reproduktion As Integer = 0

    ''' <summary>
    ''' Default of 83, which ClearData restores and Store forces on new records.
    ''' </summary>
    Public Property ID_Nachweistyp As Integer = 83

    Public Property ID_Quartiertyp As Integer = 0

    Public Property ID_Verhalten As Integer = 0

    Public Property Flag_Beringung As Boolean = False

    Public Property Flag_LastImport As Boolean = False
#End Region

#Region "PROPERTIES"
    Private ReadOnly Property RingNummerFunctions As clsRingNummerFunctions
        Get
            If _RingNummerFunctions Is Nothing Then _RingNummerFunctions = New clsRingNummerFunctions(_App)

            Return _RingNummerFunctions
        End Get
    End Property

    ''' <summary>
    ''' Changing the application drops the cached ring number helper so the next use builds it
    ''' against the new application.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            _RingNummerFunctions = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored key in standard format; the setter only acts when GUID_Equal
    ''' reports a different key, then rereads the record and drops Zusatz.
    ''' </summary>
    Public Property GUID_Daten As String
        Get
            Return FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            If GUID_Equal(GUID_Daten, value) = False Then
                _GUID_Daten = FormatGUID_Std(value)

                ReadFromDatabase()

                _Zusatz = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property Ringnummer As String
        Get
            Return _Ringnummer
        End Get
    End Property

    ''' <summary>
    ''' Derived from the current ring number on every read, never stored.
    ''' </summary>
    Public ReadOnly Property Zentrale As String
        Get
            Return RingNummerFunctions.GetZentrale(_Ringnummer.Trim, clsEnums.eAddInType.BatBase)
        End Get
    End Property

    Public ReadOnly Property Zentrale_Bezeichnung As String
        Get
            ' Looks up the description in tblUserRefList for list ID_UF=49; single quotes in the
            ' value are doubled so they stay inside the SQL literal.
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Description", "tblUserRefList", "ID_UF=49 AND ItemValue='" & Replace(Zentrale, "'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
        End Get
    End Property

    Public Property Masse As Double?
        Get
            Return _Masse
        End Get
        Set(value As Double?)
            _Masse = value
        End Set
    End Property

    Public Property LenUnterarm As Double?
        Get
            Return _LenUnterarm
        End Get
        Set(value As Double?)
            _LenUnterarm = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the supplementary data on first use for the current key, and re-points an existing
    ''' instance whenever the key has changed since it was made.
    ''' </summary>
    Public Property Zusatz As clsBeobachtungZusatz
        Get
            If _Zusatz Is Nothing Then
                _Zusatz = New clsBeobachtungZusatz(_App, GUID_Daten)
            ElseIf _Zusatz.GUID_Daten <> GUID_Daten Then
                _Zusatz.GUID_Daten = GUID_Daten
            End If

            Return _Zusatz
        End Get
        Set(value As clsBeobachtungZusatz)
            _Zusatz = value
        End Set
    End Property

    Public ReadOnly Property Art As clsArt
        Get
            If _Art Is Nothing Then
                _Art = New clsArt(_App, ID_Art)
            ElseIf _Art.ID_Art <> ID_Art Then
                _Art = New clsArt(_App, ID_Art)
            End If

            Return _Art
        End Get
    End Property

    Public ReadOnly Property Alter_Kuerzel As String
        Get
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblAlter", "ID_Alter=" & ID_Alter, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
        End Get
    End Property

    Public ReadOnly Property Beobachter As String
        Get
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
        End Get
    End Property

    Public ReadOnly Property Beringergemeinschaft As String
        Get
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beringergemeinschaft", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
        End Get
    End Property

    Public ReadOnly Property Ortsbezeichnung As String
        Get
            Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
        End Get
    End Property

    ''' <summary>
    ''' Repositions the single Fundpunkt object shared through _App.NetObjects to these coordinates
    ''' with code 4326, matching the WGS84 values; every caller holding that object sees the change.
    ''' </summary>
    Public ReadOnly Property Fundpunkt() As clsFundpunkt
        Get
            _App.NetObjects.Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)

            Return _App.NetObjects.Fundpunkt
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Leaves the instance empty with defaults; nothing is read.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
        _RingNummerFunctions = Nothing
    End Sub

    ''' <summary>
    ''' A non-blank key takes priority and the ring number is ignored; otherwise the ring number is
    ''' kept normalized, e.g. " AB 12.345 " becomes "AB12345", and the read stops after clearing
    ''' because no key is set.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String, Ringnummer As String)
        _App = Application
        _RingNummerFunctions = Nothing

        If GUID_Daten.Trim <> "" Then
            _GUID_Daten = FormatGUID_Std(GUID_Daten)
            _Ringnummer = ""
        Else
            _GUID_Daten = ""
            _Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
        End If

        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Resets the fields to the same defaults as their initializers; the key, ring number,
    ''' _Beobachtung and _BatBaseDataNotice are left untouched.
    ''' </summary>
    Private Sub ClearData()
        Datum = Nothing
        ID_Art = 0
        ID_Alter = 0
        GUID_Ort = ""
        GUID_Beobachter = ""
        xWGS84 = 0.0
        yWGS84 = 0.0
        Bemerkung = ""
        RefID = 0
        ID_Habitat = 0
        ID_Verwendung = 0
        ID_Reproduktion = 0
        ID_Nachweistyp = 83
        ID_Quartiertyp = 0
        ID_Verhalten = 0
        Flag_Beringung = False
        Flag_LastImport = False

        _Masse = Nothing
        _LenUnterarm = Nothing

        _Zusatz = Nothing


        _Art = Nothing
    End Sub

    ''' <summary>
    ''' Clears first, so a missing row or a caught exception leaves the defaults or whatever was set
    ''' before the failure; exceptions are caught and ignored.
    ''' </summary>
    Public Sub ReadFromDatabase()
        Try
            ClearData()

            If _GUID_Daten.Trim = "" Then Exit Sub

            Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT " _
                                                & "GUID_Daten AS GUID_Daten,Flag_Beringung AS Flag_Beringung,Flag_LastImport AS Flag_LastImport,Ringnummer AS Ringnummer,GUID_Beobachter AS GUID_Beobachter,GUID_Ort AS GUID_Ort,ID_Art AS ID_Art,xWGS84 AS xWGS84,yWGS84 AS yWGS84,Datum AS Datum,ID_Alter AS ID_Alter,Masse AS Masse,LenUnterarm AS LenUnterarm,Bemerkung AS Bemerkung,ID_Verwendung AS ID_Verwendung,ID_Reproduktion AS ID_Reproduktion,ID_Nachweistyp AS ID_Nachweistyp,ID_Habitat AS ID_Habitat,ID_Quartiertyp AS ID_Quartiertyp,ID_Verhalten AS ID_Verhalten,RefID AS RefID " _
                                                & "FROM tblDaten WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            ' Only the first row is used.
            If ds.Tables(0).Rows.Count > 0 Then
                ' Assigned through the property, so the setter rereads only when GUID_Equal sees a
                ' difference from the key just queried.
                GUID_Daten = FormatGUID_Std(NZ(ds.Tables(0).Rows(0)("GUID_Daten"), "").ToString)
                ID_Alter = NZ(ds.Tables(0).Rows(0)("ID_Alter"), 0)

                xWGS84 = NZ(ds.Tables(0).Rows(0)("xWGS84"), 0)
                yWGS84 = NZ(ds.Tables(0).Rows(0)("yWGS84"), 0)

                GUID_Ort = FormatGUID_Std(NZ(ds.Tables(0).Rows(0)("GUID_Ort"), "").ToString)
                GUID_Beobachter = FormatGUID_Std(NZ(ds.Tables(0).Rows(0)("GUID_Beobachter"), "").ToString)

                ' A NULL date stays Nothing from ClearData instead of being converted.
                If Not IsDBNull(ds.Tables(0).Rows(0)("Datum")) Then Datum = CDate(ds.Tables(0).Rows(0)("Datum"))
                ID_Art = NZ(ds.Tables(0).Rows(0)("ID_Art"), 0)

                ' A NULL or blank value leaves Masse as Nothing; otherwise its text has dots
                ' turned into commas, e.g. "12.5" into "12,5", before the implicit conversion to
                ' Double.
                If NZ(ds.Tables(0).Rows(0)("Masse"), "").ToString.Trim <> "" Then
                    Masse = ds.Tables(0).Rows(0)("Masse").ToString.Replace(".", ",")
                End If

                If NZ(ds.Tables(0).Rows(0)("LenUnterarm"), "").ToString.Trim <> "" Then
                    LenUnterarm = ds.Tables(0).Rows(0)("LenUnterarm").ToString.Replace(".", ",")
                End If

                Bemerkung = NZ(ds.Tables(0).Rows(0)("Bemerkung"), "")

                ID_Habitat = NZ(ds.Tables(0).Rows(0)("ID_Habitat"), 0)
                ID_Reproduktion = NZ(ds.Tables(0).Rows(0)("ID_Reproduktion"), 0)
                ' A NULL here gives 0, not the default 83.
                ID_Nachweistyp = NZ(ds.Tables(0).Rows(0)("ID_Nachweistyp"), 0)
                ID_Verwendung = NZ(ds.Tables(0).Rows(0)("ID_Verwendung"), 0)
                ID_Quartiertyp = NZ(ds.Tables(0).Rows(0)("ID_Quartiertyp"), 0)
                ID_Verhalten = NZ(ds.Tables(0).Rows(0)("ID_Verhalten"), 0)

                Flag_Beringung = NZ(ds.Tables(0).Rows(0)("Flag_Beringung"), 0)
                Flag_LastImport = NZ(ds.Tables(0).Rows(0)("Flag_LastImport"), 0)
                RefID = NZ(ds.Tables(0).Rows(0)("RefID"), 0)

                ' The ring number always comes from the stored record, replacing any value passed
                ' to the constructor.
                _Ringnummer = NZ(ds.Tables(0).Rows(0)("Ringnummer"), "").Trim
                _Art = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False when a duplicate check fails, the underlying save fails or any exception
    ''' occurs; returns True without writing when nothing changed.
    ''' </summary>
    Public Function Store(Optional ByVal UpdateZusatzData As Boolean = True) As Boolean
        Store = False

        Try
            ' Only a new record flagged as ringing is checked: the count of ringing records with
            ' the same ring number and ID_AddIn 13 in tblDaten and tblTrash together must be zero.
            If Flag_Beringung = True And _GUID_Daten.Trim = "" Then
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer LIKE '" & Replace(Ringnummer, "'", "''") & "' AND ID_AddIn=13 AND Flag_Beringung=" & FormatBoolean(True, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) + _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "Ringnummer LIKE '" & Replace(Ringnummer, "'", "''") & "' AND ID_AddIn=13 AND Flag_Beringung=" & FormatBoolean(True, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then Return False
            End If

            ' A further check through the ring number helper, given date, place, observer, species
            ' and own key; True aborts the save.
            If RingNummerFunctions.ExistOtherBeringung(_Ringnummer.Trim, Datum, GUID_Ort, GUID_Beobachter, ID_Art, _GUID_Daten.Trim, clsEnums.eAddInType.BatBase) = True Then
                Return False
            End If

            If _Beobachtung Is Nothing Then
                _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
            Else
                _Beobachtung.GUID_Daten = _GUID_Daten
            End If

            With _Beobachtung
                .Ringnummer = _Ringnummer.Trim
                .Datum = Datum

                .Masse = Masse
                .LenUnterarm = LenUnterarm

                .Bemerkung = Bemerkung.Trim

                .GUID_Beobachter = GUID_Beobachter
                .GUID_Ort = GUID_Ort

                .ID_Art = ID_Art
                .ID_Alter = ID_Alter
                .ID_Reproduktion = ID_Reproduktion
                .ID_Nachweistyp = ID_Nachweistyp
                .ID_Quartiertyp = ID_Quartiertyp
                .ID_Habitat = ID_Habitat
                .ID_Verhalten = ID_Verhalten

                .Flag_Beringung = Flag_Beringung
                .Flag_LastImport = Flag_LastImport
                .RefID = RefID

                .GUID_Datenbankherkunft = FormatGUID_Std("f9e06d09-cb5e-45cf-bff8-18acdf16f569") 'BatBase
                .ID_AddIn = clsEnums.eAddInType.BatBase
                .Zentrale = RingNummerFunctions.GetZentrale(_Ringnummer.Trim, clsEnums.eAddInType.BatBase)

                ' New records always get an Anzahl of "1", ID_Einheit 4 and ID_Nachweistyp 83,
                ' overriding the value copied above.
                If _GUID_Daten.Trim = "" Then
                    .Anzahl = "1"
                    .ID_Einheit = 4
                    .ID_Nachweistyp = 83
                End If

                ' Reading Zusatz here creates it if needed, so its changes also trigger a save.
                If .HasChanges = True Or .HasChangesDetails = True Or Zusatz.HasChanges Then
                    Dim tmpIsNew As Boolean

                    ' Captured before the save because the key is filled in just after it, and the
                    ' notice below must still know the record was new.
                    If _GUID_Daten.Trim = "" Then tmpIsNew = True

                    Store = .Store(True)
                    If Store = False Then Return False

                    If _GUID_Daten.Trim = "" Then _GUID_Daten = .GUID_Daten
                    ' A Zusatz created while the record had no key receives the new key before it
                    ' is saved.
                    If Zusatz.GUID_Daten.Trim = "" Then Zusatz.Change_GUID_Daten(.GUID_Daten)

                    Zusatz.Store(False)

                    If tmpIsNew = True Then
                        If _BatBaseDataNotice Is Nothing Then _BatBaseDataNotice = New clsBatBaseDataNotice(_App)

                        ' Ringing records fill the Beringung fields of the notice; all others fill
                        ' the Wiederfund fields.
                        If .Flag_Beringung = True Then
                            _BatBaseDataNotice.Beringung_Datum = .Datum
                            _BatBaseDataNotice.Beringung_GUID_Beobachter = .GUID_Beobachter
                            _BatBaseDataNotice.Beringung_GUID_Ort = .GUID_Ort
                            _BatBaseDataNotice.Beringung_ID_Alter = .ID_Alter
                            _BatBaseDataNotice.Beringung_ID_Art = .ID_Art
                            _BatBaseDataNotice.Beringung_ID_Quartiertyp = .ID_Quartiertyp
                            _BatBaseDataNotice.Beringung_Ringnummer = .Ringnummer
                            _BatBaseDataNotice.Beringung_ID_AktuellerZustand = .ID_Verhalten
                            _BatBaseDataNotice.Beringung_ID_Biotop = Zusatz.ID_Biotop
                            _BatBaseDataNotice.Beringung_ID_Habitat = .ID_Habitat
                            _BatBaseDataNotice.Beringung_ID_Reproduktion = .ID_Reproduktion
                            _BatBaseDataNotice.Beringung_ID_Geschlecht = Zusatz.Geschlecht
                        Else
                            _BatBaseDataNotice.Wiederfund_Datum = .Datum
                            _BatBaseDataNotice.Wiederfund_GUID_Beobachter = .GUID_Beobachter
                            _BatBaseDataNotice.Wiederfund_GUID_Ort = .GUID_Ort
                            _BatBaseDataNotice.Wiederfund_ID_Quartiertyp = .ID_Quartiertyp
                            _BatBaseDataNotice.Wiederfund_ID_Geschlecht = Zusatz.Geschlecht
                        End If
                    End If

                    ' When the helper reports an update of the supplementary data for this ring
                    ' number, Zusatz is dropped so the next read reloads it.
                    If UpdateZusatzData = True Then
                        If RingNummerFunctions.UpdateZusatzData_BatBase("Ringnummer='" & Replace(_Ringnummer, "'", "''") & "'", False, True, Nothing) = True Then
                            Zusatz = Nothing
                        End If
                    End If
                Else
                    Store = True
                End If
            End With

        Catch ex As Exception
            Store = False
        End Try
    End Function

    ''' <summary>
    ''' Refused only when the instance already has both a ring number and a key; otherwise the value
    ''' is normalized as in the constructor, without reading anything.
    ''' </summary>
    Public Function SetNewRingnummer(ByVal NewRingnummer As String) As Boolean
        If _Ringnummer.Trim <> "" And _GUID_Daten.Trim <> "" Then
            SetNewRingnummer = False
        Else
            _Ringnummer = NewRingnummer.Replace(".", "").Replace(" ", "").Trim

            SetNewRingnummer = True
        End If
    End Function

    ''' <summary>
    ''' Detaches the instance from its record so the next Store creates a new one; the ring number
    ''' survives because ClearData does not touch it.
    ''' </summary>
    Public Function SetNewRingnummerAndClear(ByVal NewRingnummer As String) As Boolean
        _Ringnummer = NewRingnummer.Replace(".", "").Replace(" ", "").Trim
        _GUID_Daten = ""

        ClearData()

        SetNewRingnummerAndClear = True
    End Function
End Class
