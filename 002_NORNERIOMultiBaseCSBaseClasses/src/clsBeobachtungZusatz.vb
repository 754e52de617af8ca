' Loads, edits and saves the additional data of one observation record, held as a single row of
' tblDatenZusatz keyed by GUID_Daten. The constructor sets Application and calls ReadFromDatabase,
' which writes the private fields straight from the first matching row, then resets _HasChanges
' and clears the pending tblDatenZusatz log. Most setters compare old and new values, set
' _HasChanges on a real change and, when IsLogForDaten is on, record both values in the shared
' DatenLog before assigning. Store then runs an INSERT or an UPDATE, and only after at least one
' affected row does it persist and clear that log and reset _HasChanges.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' Each persisted field appears in five places that must stay in step: its property, ClearData,
''' ReadFromDatabase and both the INSERT and the UPDATE branch of Store. A field left out of one of
''' them is not reset, not loaded or not saved.
''' </summary>
Public Class clsBeobachtungZusatz

    ''' <summary>
    ''' Row key and the record id passed with every DatenLog entry. The constructor and the
    ''' GUID_Daten setter store it in FormatGUID_Std form, but Change_GUID_Daten stores its argument
    ''' unformatted. When it is empty, ReadFromDatabase skips the read, and Store returns False if
    ''' there are pending changes.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _Geburt As Date? = Nothing
    Private _Lebensalter As String = ""
    ''' <summary>
    ''' Has no initializer, so it starts at the enum's zero value, which is the same value that
    ''' ClearData and ReadFromDatabase fall back to.
    ''' </summary>
    Private _ID_UnklareMeldung As clsEnums.eUnklareMeldung
    Private _ID_Geschlecht As clsEnums.eGeschlecht
    Private _ID_Koerperseite As Integer = 0
    Private _ID_Verletzung As Integer = 0
    Private _ID_AktuellerZustand As Integer = 0
    Private _ID_Biotop As Integer = 0
    Private _ID_VerifikationRing As Integer = 0
    Private _Flag_Publiziert As Boolean = False
    Private _Flag_Benachrichtigt As Boolean = False
    Private _Flag_DataValid As Boolean = False
    Private _Flag_KorrekturDataValid As Boolean = False
    Private _Flag_DruckstatusValid As Boolean = False
    Private _Flag_CoordsLocked As Boolean = False
    Private _Aktenzeichen As String = ""
    Private _Zeitdifferenz As String = ""
    Private _Tagesdifferenz As Integer = 0
    Private _Flugstrecke As Double = 0.00
    Private _Flugrichtung As String = ""
    ''' <summary>
    ''' These ww fields mirror the four fields above with the same length limits, and are read from
    ''' and written to the ww-prefixed columns.
    ''' </summary>
    Private _WWZeitdifferenz As String = ""
    Private _WWTagesdifferenz As Integer = 0
    Private _WWFlugstrecke As Double = 0.00
    Private _WWFlugrichtung As String = ""
    ''' <summary>
    ''' Set by each setter on a real change. It is cleared only by ClearData, by a completed
    ''' ReadFromDatabase and by a Store that affected at least one row. Store does nothing while it
    ''' is False.
    ''' </summary>
    Private _HasChanges As Boolean = False
    Private _GUID_Daten_Copy As String = ""
    Private _GUID_Daten_Original As String = ""
    Private _Formular_ID As String = ""
    Private _WeitereBeobachter As String = ""
    Private _DatumWiedervorlage As Date? = Nothing
    ''' <summary>
    ''' A literal 0 converts to the enum type here, so the default is the enum member with value 0,
    ''' if the enum defines one.
    ''' </summary>
    Private _ID_Bearbeitungsstatus As clsEnums.eBearbeitungsstatus = 0
    ''' <summary>
    ''' Nothing means no value was entered. Store writes these fields through ToString, and a
    ''' Nullable without a value gives an empty string there.
    ''' </summary>
    Private _LenFluegel As Double? = Nothing
    Private _LenTeilfeder As Double? = Nothing
    Private _Fett As Integer? = Nothing
    Private _Muskel As Integer? = Nothing
    Private _Durchgang As Integer? = Nothing
    Private _ID_Art_Wirtsvogel As Integer = 0
    Private _ID_Fundzustand As Integer = 0
    Private _ID_Fundursache As Integer = 0
    Private _ID_Fundstatus As Integer = 0
    Private _ID_BStatus_1 As Integer = 0
    Private _ID_BStatus_2 As Integer = 0
    Private _ID_BStatus_3 As Integer = 0
    Private _ID_BStatus_4 As Integer = 0
    Private _ID_Vorgang As Integer = 0
    Private _ID_Nachweissicherheit_Erstbewertung As Integer = 0
    Private _Brutnummer As Integer? = Nothing
    Private _AnzahlUnberingt As Integer? = Nothing

    ''' <summary>
    ''' Must be set before any setter that logs, and before ClearData or ReadFromDatabase, because
    ''' all of them dereference Application.NetObjects or Application.Optionen. The constructor
    ''' assigns it first for that reason.
    ''' </summary>
    Public Property Application As clsApplication


    Public Property GUID_Daten As String
        Get
            ' The getter normalises on every read, so callers always see FormatGUID_Std output
            ' even when Change_GUID_Daten stored a raw string.
            Return FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' A record that was filled with values before it had a key receives its key here
            ' without a reload, which keeps the unsaved edits for a later Store. A Nothing value
            ' throws at Trim before any check is made.
            If _HasChanges And _GUID_Daten.Trim = "" And value.Trim <> "" Then
                _GUID_Daten = FormatGUID_Std(value.Trim)
                Exit Property
            End If
            ' Every other assignment reloads from the database. That discards pending edits and
            ' clears the tblDatenZusatz log, even when the new key equals the old one.
            _GUID_Daten = FormatGUID_Std(value.Trim)
            ReadFromDatabase()
        End Set
    End Property

    ''' <summary>
    ''' Read-only view of _HasChanges, which tells callers whether Store would write anything.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    ''' <summary>
    ''' Stores a follow-up date. It treats 1 January 1900 as no date, drops years before 1753, and
    ''' logs every step in which the stored value really changes.
    ''' </summary>
    Public Property DatumWiedervorlage As Date?
        Get
            Return _DatumWiedervorlage
        End Get
        Set(value As Date?)
            ' A Nothing value makes this comparison Nothing, which If treats as False, so only an
            ' actual 1/1/1900 is turned into Nothing.
            If value = #1/1/1900# Then
                value = Nothing
            End If
            ' The three branches cover the cases set to Nothing, filled from Nothing, and changed
            ' between two dates. Each branch logs before it assigns, so the getter still gives the
            ' old value for the log entry.
            If IsNothing(value) Then
                If Not IsNothing(_DatumWiedervorlage) Then
                    _HasChanges = True
                    If Application.Optionen.Options.IsLogForDaten Then
                        Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "DatumWiedervorlage", NullableToString(DatumWiedervorlage, True), NullableToString(value, True), "", "")
                    End If
                    _DatumWiedervorlage = Nothing
                End If
            Else
                If IsNothing(_DatumWiedervorlage) Then
                    _HasChanges = True
                    If Application.Optionen.Options.IsLogForDaten Then
                        Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "DatumWiedervorlage", NullableToString(DatumWiedervorlage, True), NullableToString(value, True), "", "")
                    End If
                    _DatumWiedervorlage = value
                Else
                    ' Both sides hold a value at this point, so the comparison is a plain date
                    ' comparison. An equal date leaves _HasChanges untouched.
                    If _DatumWiedervorlage <> value Then
                        _HasChanges = True
                        If Application.Optionen.Options.IsLogForDaten Then
                            Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "DatumWiedervorlage", NullableToString(DatumWiedervorlage, True), NullableToString(value, True), "", "")
                        End If
                        _DatumWiedervorlage = value
                    End If
                End If
            End If
            ' This check runs after the assignment above. Setting 1/1/1700 while the field is
            ' empty first logs empty to 1700, then logs 1700 to empty and clears the field, so
            ' _HasChanges ends up True although the stored value is still Nothing.
            If Not IsNothing(_DatumWiedervorlage) Then
                If _DatumWiedervorlage.Value.Year < 1753 Then
                    _HasChanges = True
                    If Application.Optionen.Options.IsLogForDaten Then
                        ' The old value logged here is the early date that was assigned just
                        ' above, not the value held before this call.
                        Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "DatumWiedervorlage", NullableToString(DatumWiedervorlage, True), NullableToString(CType(Nothing, Date?), True), "", "")
                    End If
                    _DatumWiedervorlage = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the general shape of the logged setters. Is_Equal on the getter and the new value
    ''' ends the call early, otherwise _HasChanges is set, old and new values are logged while the
    ''' field still holds the old one, and then the field is assigned.
    ''' </summary>
    Public Property LenFluegel As Double?
        Get
            Return _LenFluegel
        End Get
        Set(value As Double?)
            ' When Is_Equal reports equal, nothing is marked or logged, so setting the same value
            ' again does not make Store write.
            If Is_Equal(LenFluegel, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                ' NullableToString turns both sides into text so that an empty measurement can be
                ' logged next to a numeric one.
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "LenFluegel", NullableToString(LenFluegel), NullableToString(value), "", "")
            End If
            _LenFluegel = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable like the measurements, so Nothing can be set and logged. Store passes the default
    ''' argument "0" for it to FormatValue.
    ''' </summary>
    Public Property Brutnummer As Integer?
        Get
            Return _Brutnummer
        End Get
        Set(value As Integer?)
            If Is_Equal(Brutnummer, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Brutnummer", NullableToString(Brutnummer), NullableToString(value), "", "")
            End If
            _Brutnummer = value
        End Set
    End Property

    ''' <summary>
    ''' Written by Store with the same "0" default argument as Brutnummer, unlike the other nullable
    ''' integers, which are passed as strings.
    ''' </summary>
    Public Property AnzahlUnberingt As Integer?
        Get
            Return _AnzahlUnberingt
        End Get
        Set(value As Integer?)
            If Is_Equal(AnzahlUnberingt, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "AnzahlUnberingt", NullableToString(AnzahlUnberingt), NullableToString(value), "", "")
            End If
            _AnzahlUnberingt = value
        End Set
    End Property

    ''' <summary>
    ''' Shares the Double? handling of LenFluegel, and Store replaces its decimal comma in the same
    ''' way.
    ''' </summary>
    Public Property LenTeilfeder As Double?
        Get
            Return _LenTeilfeder
        End Get
        Set(value As Double?)
            If Is_Equal(LenTeilfeder, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "LenTeilfeder", NullableToString(LenTeilfeder), NullableToString(value), "", "")
            End If
            _LenTeilfeder = value
        End Set
    End Property
    ''' <summary>
    ''' Nullable integer logged under tblDatenZusatz. Store writes it through ToString, so Nothing
    ''' becomes an empty string before FormatValue.
    ''' </summary>
    Public Property Fett As Integer?
        Get
            Return _Fett
        End Get
        Set(value As Integer?)
            If Is_Equal(Fett, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Fett", NullableToString(Fett), NullableToString(value), "", "")
            End If
            _Fett = value
        End Set
    End Property

    ''' <summary>
    ''' Handled like Fett, and written through ToString in Store as well.
    ''' </summary>
    Public Property Muskel As Integer?
        Get
            Return _Muskel
        End Get
        Set(value As Integer?)
            If Is_Equal(Muskel, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Muskel", NullableToString(Muskel), NullableToString(value), "", "")
            End If
            _Muskel = value
        End Set
    End Property

    ''' <summary>
    ''' The comparison reads the backing field rather than the getter, which returns the same value,
    ''' so the behaviour matches the other setters.
    ''' </summary>
    Public Property Durchgang As Integer?
        Get
            Return _Durchgang
        End Get
        Set(value As Integer?)
            If Is_Equal(_Durchgang, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Durchgang", NullableToString(Durchgang), NullableToString(value), "", "")
            End If
            _Durchgang = value
        End Set
    End Property
    ''' <summary>
    ''' Logs two entries when logging is on: the raw ids, then the German texts that MemoryData
    ''' gives for both ids from the UserRefList. The entries are tagged with the tblDaten log table,
    ''' not tblDatenZusatz.
    ''' </summary>
    Public Property ID_VerifikationRing As Integer
        Get
            Return _ID_VerifikationRing
        End Get
        Set(value As Integer)
            If Is_Equal(ID_VerifikationRing, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_VerifikationRing", ID_VerifikationRing, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "VerifikationRing", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_VerifikationRing, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_VerifikationRing = value
        End Set
    End Property
    ''' <summary>
    ''' Only marks the change. No DatenLog entry is written for this field, whatever the logging
    ''' option says.
    ''' </summary>
    Public Property ID_Vorgang As Integer
        Get
            Return _ID_Vorgang
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Vorgang, value) Then Exit Property
            _HasChanges = True
            _ID_Vorgang = value
        End Set
    End Property
    ''' <summary>
    ''' Enum values are compared with = directly, and CInt turns them into the numeric ids used both
    ''' for the raw log entry and for the UserRefList text lookup.
    ''' </summary>
    Public Property ID_Bearbeitungsstatus As clsEnums.eBearbeitungsstatus
        Get
            Return _ID_Bearbeitungsstatus
        End Get
        Set(value As clsEnums.eBearbeitungsstatus)
            If ID_Bearbeitungsstatus = value Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Bearbeitungsstatus", CInt(ID_Bearbeitungsstatus), CInt(value), "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Bearbeitungsstatus", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CInt(ID_Bearbeitungsstatus), clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CInt(value), clsEnums.eSprache.German), "", "")
            End If
            _ID_Bearbeitungsstatus = value
        End Set
    End Property
    ''' <summary>
    ''' Same two-entry pattern as ID_VerifikationRing: raw ids first, then the German UserRefList
    ''' texts, tagged with tblDaten.
    ''' </summary>
    Public Property ID_Biotop As Integer
        Get
            Return _ID_Biotop
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Biotop, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Biotop", ID_Biotop, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Biotop", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Biotop, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_Biotop = value
        End Set
    End Property
    ''' <summary>
    ''' The four BStatus setters are identical apart from the field and the log names. Each one
    ''' writes a raw-id entry and a UserRefList text entry.
    ''' </summary>
    Public Property ID_BStatus_4 As Integer
        Get
            Return _ID_BStatus_4
        End Get
        Set(value As Integer)
            If Is_Equal(ID_BStatus_4, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_BStatus_4", ID_BStatus_4, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "BStatus_4", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_4, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_BStatus_4 = value
        End Set
    End Property
    ''' <summary>
    ''' See ID_BStatus_4; only the field and the log names differ.
    ''' </summary>
    Public Property ID_BStatus_3 As Integer
        Get
            Return _ID_BStatus_3
        End Get
        Set(value As Integer)
            If Is_Equal(ID_BStatus_3, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_BStatus_3", ID_BStatus_3, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "BStatus_3", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_3, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_BStatus_3 = value
        End Set
    End Property
    ''' <summary>
    ''' See ID_BStatus_4; only the field and the log names differ.
    ''' </summary>
    Public Property ID_BStatus_2 As Integer
        Get
            Return _ID_BStatus_2
        End Get
        Set(value As Integer)
            If Is_Equal(ID_BStatus_2, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_BStatus_2", ID_BStatus_2, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "BStatus_2", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_2, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_BStatus_2 = value
        End Set
    End Property
    ''' <summary>
    ''' See ID_BStatus_4; only the field and the log names differ.
    ''' </summary>
    Public Property ID_BStatus_1 As Integer
        Get
            Return _ID_BStatus_1
        End Get
        Set(value As Integer)
            If Is_Equal(ID_BStatus_1, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_BStatus_1", ID_BStatus_1, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "BStatus_1", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_1, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_BStatus_1 = value
        End Set
    End Property
    ''' <summary>
    ''' Raw id and German UserRefList text are logged under tblDaten, like the other lookup ids.
    ''' </summary>
    Public Property ID_Fundzustand As Integer
        Get
            Return _ID_Fundzustand
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Fundzustand, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Fundzustand", ID_Fundzustand, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Fundzustand", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Fundzustand, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_Fundzustand = value
        End Set
    End Property

    ''' <summary>
    ''' The text for the log comes from the Nachweissicherheit list rather than from UserRefList.
    ''' The database column behind this property is ID_Nachweissicherheit_Erst, as ReadFromDatabase
    ''' and Store show.
    ''' </summary>
    Public Property ID_Nachweissicherheit_Erstbewertung As Integer
        Get
            Return _ID_Nachweissicherheit_Erstbewertung
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Nachweissicherheit_Erstbewertung, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Nachweissicherheit_Erstbewertung", ID_Nachweissicherheit_Erstbewertung, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Nachweissicherheit_Erstbewertung", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, ID_Nachweissicherheit_Erstbewertung, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_Nachweissicherheit_Erstbewertung = value
        End Set
    End Property

    ''' <summary>
    ''' Raw id and UserRefList text are logged, tagged with tblDaten.
    ''' </summary>
    Public Property ID_Fundursache As Integer
        Get
            Return _ID_Fundursache
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Fundursache, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Fundursache", ID_Fundursache, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Fundursache", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Fundursache, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_Fundursache = value
        End Set
    End Property
    ''' <summary>
    ''' Raw id and UserRefList text are logged, tagged with tblDaten.
    ''' </summary>
    Public Property ID_Fundstatus As Integer
        Get
            Return _ID_Fundstatus
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Fundstatus, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Fundstatus", ID_Fundstatus, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Fundstatus", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Fundstatus, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_Fundstatus = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other lookup ids, only the raw id is logged, with no text lookup, and the entry
    ''' is tagged with tblDatenZusatz.
    ''' </summary>
    Public Property ID_Art_Wirtsvogel As Integer
        Get
            Return _ID_Art_Wirtsvogel
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Art_Wirtsvogel, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "ID_Art_Wirtsvogel", ID_Art_Wirtsvogel, value, "", "")
            End If
            _ID_Art_Wirtsvogel = value
        End Set
    End Property

    ''' <summary>
    ''' Raw id and UserRefList text are logged, tagged with tblDaten.
    ''' </summary>
    Public Property ID_Verletzung As Integer
        Get
            Return _ID_Verletzung
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Verletzung, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Verletzung", ID_Verletzung, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Verletzung", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Verletzung, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_Verletzung = value
        End Set
    End Property
    ''' <summary>
    ''' Raw id and UserRefList text are logged, tagged with tblDaten.
    ''' </summary>
    Public Property ID_Koerperseite As Integer
        Get
            Return _ID_Koerperseite
        End Get
        Set(value As Integer)
            If Is_Equal(ID_Koerperseite, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Koerperseite", ID_Koerperseite, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Koerperseite", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Koerperseite, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_Koerperseite = value
        End Set
    End Property

    ''' <summary>
    ''' Raw id and UserRefList text are logged, tagged with tblDaten.
    ''' </summary>
    Public Property ID_AktuellerZustand As Integer
        Get
            Return _ID_AktuellerZustand
        End Get
        Set(value As Integer)
            If Is_Equal(ID_AktuellerZustand, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_AktuellerZustand", ID_AktuellerZustand, value, "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "AktuellerZustand", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_AktuellerZustand, clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, value, clsEnums.eSprache.German), "", "")
            End If
            _ID_AktuellerZustand = value
        End Set
    End Property
    ''' <summary>
    ''' The enum is logged as its integer id, and that id is also used as the key for the
    ''' UserRefList text lookup.
    ''' </summary>
    Public Property ID_UnklareMeldung As clsEnums.eUnklareMeldung
        Get
            Return _ID_UnklareMeldung
        End Get
        Set(value As clsEnums.eUnklareMeldung)
            If Is_Equal(ID_UnklareMeldung, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_UnklareMeldung", CInt(ID_UnklareMeldung), CInt(value), "", "")
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "UnklareMeldung", Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CInt(ID_UnklareMeldung), clsEnums.eSprache.German), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CInt(value), clsEnums.eSprache.German), "", "")
            End If
            _ID_UnklareMeldung = value
        End Set
    End Property
    ''' <summary>
    ''' Logged under tblDatenZusatz with the Boolean values passed directly as the old and new
    ''' values.
    ''' </summary>
    Public Property Flag_Publiziert As Boolean
        Get
            Return _Flag_Publiziert
        End Get
        Set(value As Boolean)
            If Is_Equal(Flag_Publiziert, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Flag_Publiziert", Flag_Publiziert, value, "", "")
            End If
            _Flag_Publiziert = value
        End Set
    End Property

    ''' <summary>
    ''' Only marks the change; no log entry is written. The field is assigned before the flag is
    ''' set, which makes no difference here because neither step reads the other.
    ''' </summary>
    Public Property Flag_KorrekturDataValid As Boolean
        Get
            Return _Flag_KorrekturDataValid
        End Get
        Set(value As Boolean)
            If value = _Flag_KorrekturDataValid Then Exit Property
            _Flag_KorrekturDataValid = value
            _HasChanges = True
        End Set
    End Property
    ''' <summary>
    ''' Change is tracked but not logged, like Flag_KorrekturDataValid.
    ''' </summary>
    Public Property Flag_DataValid As Boolean
        Get
            Return _Flag_DataValid
        End Get
        Set(value As Boolean)
            If value = _Flag_DataValid Then Exit Property
            _Flag_DataValid = value
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Logged under tblDatenZusatz like Flag_Publiziert.
    ''' </summary>
    Public Property Flag_CoordsLocked As Boolean
        Get
            Return _Flag_CoordsLocked
        End Get
        Set(value As Boolean)
            If Is_Equal(Flag_CoordsLocked, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Flag_CoordsLocked", Flag_CoordsLocked, value, "", "")
            End If
            _Flag_CoordsLocked = value
        End Set
    End Property

    ''' <summary>
    ''' Change is tracked but not logged, like Flag_DataValid.
    ''' </summary>
    Public Property Flag_DruckstatusValid As Boolean
        Get
            Return _Flag_DruckstatusValid
        End Get
        Set(value As Boolean)
            If value = _Flag_DruckstatusValid Then Exit Property
            _Flag_DruckstatusValid = value
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Logged under tblDatenZusatz like Flag_Publiziert.
    ''' </summary>
    Public Property Flag_Benachrichtigt As Boolean
        Get
            Return _Flag_Benachrichtigt
        End Get
        Set(value As Boolean)
            If Is_Equal(Flag_Benachrichtigt, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Flag_Benachrichtigt", Flag_Benachrichtigt, value, "", "")
            End If
            _Flag_Benachrichtigt = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike DatumWiedervorlage, this setter applies no 1900 or year limits. The value is stored
    ''' as given once it differs from the current one.
    ''' </summary>
    Public Property Geburt As Date?
        Get
            Return _Geburt
        End Get
        Set(value As Date?)
            ' When the field is empty, only a non-empty value counts as a change, so assigning
            ' Nothing to an empty field does nothing.
            If IsNothing(_Geburt) Then
                If Not IsNothing(value) Then

                    _HasChanges = True
                    If Application.Optionen.Options.IsLogForDaten Then
                        Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Geburt", NullableToString(Geburt, True), NullableToString(value, True), "", "")
                    End If
                    _Geburt = value
                End If
            Else
                ' When the field holds a date, Is_Equal decides, and this covers a reset to
                ' Nothing as well.
                If Not Is_Equal(value, _Geburt) Then
                    _HasChanges = True
                    If Application.Optionen.Options.IsLogForDaten Then
                        Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Geburt", NullableToString(Geburt, True), NullableToString(value, True), "", "")
                    End If
                    _Geburt = value
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Always stored trimmed and at most 8 characters long, and never logged. For example "
    ''' 123456789 " becomes "12345678". Nothing throws at Trim.
    ''' </summary>
    Public Property Lebensalter As String
        Get
            Return _Lebensalter
        End Get
        Set(value As String)
            ' The comparison below uses the trimmed value too, so an input that differs only by
            ' surrounding spaces counts as no change.
            If value.Trim.Length > 8 Then value = value.Trim.Substring(0, 8)
            If Is_Equal(Lebensalter, value.Trim) Then Exit Property
            _HasChanges = True
            _Lebensalter = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Backed by _ID_Geschlecht. Old and new values are compared and logged as integers, so two
    ''' enum values with the same number count as equal.
    ''' </summary>
    Public Property Geschlecht As clsEnums.eGeschlecht
        Get
            Return _ID_Geschlecht
        End Get
        Set(value As clsEnums.eGeschlecht)
            If Is_Equal(CInt(Geschlecht), CInt(value)) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Geschlecht", CInt(Geschlecht), CInt(value), "", "")
            End If
            _ID_Geschlecht = value
        End Set
    End Property
    Public ReadOnly Property UnklareMeldung_Text As String
        Get
            ' Maps the three known values to German display text. Every other value, including 0,
            ' gives an empty string.
            Select Case _ID_UnklareMeldung
                Case clsEnums.eUnklareMeldung.Zeit
                    Return "Zeit unklar"
                Case clsEnums.eUnklareMeldung.Ort
                    Return "Ort unklar"
                Case clsEnums.eUnklareMeldung.Sonstiges
                    Return "Sonstiges unklar"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property Geschlecht_Text As String
        Get
            ' Maps the three known values to German text, and any other value to an empty string.
            Select Case _ID_Geschlecht
                Case clsEnums.eGeschlecht.Maennlich
                    Return "männlich"
                Case clsEnums.eGeschlecht.Weiblich
                    Return "weiblich"
                Case clsEnums.eGeschlecht.Unbekannt
                    Return "unbekannt"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Trimming happens only when the trimmed text is longer than 255 characters. "  AZ-1 " is
    ''' stored with its spaces, while a 300-character entry is trimmed and cut to 255.
    ''' </summary>
    Public Property Aktenzeichen As String
        Get
            Return _Aktenzeichen
        End Get
        Set(value As String)
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If Is_Equal(Aktenzeichen, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "Aktenzeichen", Aktenzeichen, value, "", "")
            End If
            _Aktenzeichen = value
        End Set
    End Property

    ''' <summary>
    ''' Cut to 6 characters after trimming, but a shorter value keeps its spaces. Not logged.
    ''' ReadFromDatabase accepts up to 8 characters for the same field.
    ''' </summary>
    Public Property Zeitdifferenz As String
        Get
            Return _Zeitdifferenz
        End Get
        Set(value As String)
            If value.Trim.Length > 6 Then value = value.Trim.Substring(0, 6)
            If Is_Equal(Zeitdifferenz, value) Then Exit Property
            _HasChanges = True
            _Zeitdifferenz = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no trimming, no length limit and no log entry. A change only sets
    ''' _HasChanges.
    ''' </summary>
    Public Property Formular_ID As String
        Get
            Return _Formular_ID
        End Get
        Set(value As String)
            If Is_Equal(Formular_ID, value) Then Exit Property
            _HasChanges = True
            _Formular_ID = value
        End Set
    End Property


    ''' <summary>
    ''' Formats a 6-character value as three dash-separated pairs, so "123456" gives "12-34-56". Any
    ''' other length, including the 7 or 8 characters the read allows, is returned unchanged.
    ''' </summary>
    Public ReadOnly Property Zeitdifferenz_Text As String
        Get
            Dim txt As String, i As String

            i = Zeitdifferenz

            ' The length check comes before Substring, so shorter strings never reach an index
            ' that is out of range.
            If i.Length = 6 Then
                txt = i.Substring(0, 2) & "-"
                txt = txt & i.Substring(2, 2) & "-"
                txt = txt & i.Substring(4, 2)
                Return txt
            End If
            Return i

        End Get
    End Property
    ''' <summary>
    ''' Same 6-character rule as Zeitdifferenz, and not logged.
    ''' </summary>
    Public Property WWZeitdifferenz As String
        Get
            Return _WWZeitdifferenz
        End Get
        Set(value As String)
            If value.Trim.Length > 6 Then value = value.Trim.Substring(0, 6)
            If Is_Equal(WWZeitdifferenz, value) Then Exit Property
            _HasChanges = True
            _WWZeitdifferenz = value
        End Set
    End Property

    ''' <summary>
    ''' Same pairing as Zeitdifferenz_Text applied to WWZeitdifferenz; "240115" gives "24-01-15".
    ''' </summary>
    Public ReadOnly Property WWZeitdifferenz_Text As String
        Get
            Dim txt As String, i As String

            i = WWZeitdifferenz

            If i.Length = 6 Then
                txt = i.Substring(0, 2) & "-"
                txt = txt & i.Substring(2, 2) & "-"
                txt = txt & i.Substring(4, 2)
                Return txt
            End If
            Return i

        End Get
    End Property
    ''' <summary>
    ''' Plain integer with change tracking only, no log.
    ''' </summary>
    Public Property Tagesdifferenz As Integer
        Get
            Return _Tagesdifferenz
        End Get
        Set(value As Integer)
            If Is_Equal(Tagesdifferenz, value) Then Exit Property
            _HasChanges = True
            _Tagesdifferenz = value
        End Set
    End Property

    ''' <summary>
    ''' Plain integer with change tracking only, no log.
    ''' </summary>
    Public Property WWTagesdifferenz As Integer
        Get
            Return _WWTagesdifferenz
        End Get
        Set(value As Integer)
            If Is_Equal(WWTagesdifferenz, value) Then Exit Property
            _HasChanges = True
            _WWTagesdifferenz = value
        End Set
    End Property

    ''' <summary>
    ''' Tracked without a log entry, and whether two values count as equal is decided by Is_Equal.
    ''' </summary>
    Public Property Flugstrecke As Double
        Get
            Return _Flugstrecke
        End Get
        Set(value As Double)
            If Is_Equal(Flugstrecke, value) Then Exit Property
            _HasChanges = True
            _Flugstrecke = value
        End Set
    End Property
    ''' <summary>
    ''' Same handling as Flugstrecke.
    ''' </summary>
    Public Property WWFlugstrecke As Double
        Get
            Return _WWFlugstrecke
        End Get
        Set(value As Double)
            If Is_Equal(WWFlugstrecke, value) Then Exit Property
            _HasChanges = True
            _WWFlugstrecke = value
        End Set
    End Property

    ''' <summary>
    ''' Cut to 4 characters after trimming when longer, so " NNOW5" becomes "NNOW". Not logged.
    ''' </summary>
    Public Property Flugrichtung As String
        Get
            Return _Flugrichtung
        End Get
        Set(value As String)
            If value.Trim.Length > 4 Then value = value.Trim.Substring(0, 4)
            If Is_Equal(Flugrichtung, value) Then Exit Property
            _HasChanges = True
            _Flugrichtung = value
        End Set
    End Property
    ''' <summary>
    ''' Same 4-character rule as Flugrichtung.
    ''' </summary>
    Public Property WWFlugrichtung As String
        Get
            Return _WWFlugrichtung
        End Get
        Set(value As String)
            If value.Trim.Length > 4 Then value = value.Trim.Substring(0, 4)
            If Is_Equal(WWFlugrichtung, value) Then Exit Property
            _HasChanges = True
            _WWFlugrichtung = value
        End Set
    End Property
    ''' <summary>
    ''' Equality goes through GUID_Equal rather than a string compare. The setter stores only the
    ''' trimmed text, while ReadFromDatabase applies FormatGUID_Std, and Store formats it with
    ''' FormatGUID in either case.
    ''' </summary>
    Public Property GUID_Daten_Copy As String
        Get
            Return _GUID_Daten_Copy
        End Get
        Set(value As String)
            If GUID_Equal(value, _GUID_Daten_Copy) Then Exit Property
            _GUID_Daten_Copy = value.Trim
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Handled exactly like GUID_Daten_Copy.
    ''' </summary>
    Public Property GUID_Daten_Original As String
        Get
            Return _GUID_Daten_Original
        End Get
        Set(value As String)
            If GUID_Equal(value, _GUID_Daten_Original) Then Exit Property
            _GUID_Daten_Original = value.Trim
            _HasChanges = True
        End Set
    End Property
    ''' <summary>
    ''' Same 255-character cut and trim-only-when-too-long rule as Aktenzeichen, and logged under
    ''' tblDatenZusatz.
    ''' </summary>
    Public Property WeitereBeobachter As String
        Get
            Return _WeitereBeobachter
        End Get
        Set(value As String)
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If Is_Equal(WeitereBeobachter, value) Then Exit Property
            _HasChanges = True
            If Application.Optionen.Options.IsLogForDaten Then
                Application.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDatenZusatz, "WeitereBeobachter", WeitereBeobachter, value, "", "")
            End If
            _WeitereBeobachter = value
        End Set
    End Property
    ''' <summary>
    ''' Creates the object and loads its row at once. If there is no connection, the key is empty or
    ''' the row is missing, all fields keep their ClearData defaults.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Daten As String)
        ' Assigned first because both ClearData and ReadFromDatabase dereference Application.
        Me.Application = Application

        _GUID_Daten = FormatGUID_Std(GUID_Daten)
        ClearData()
        ReadFromDatabase()
    End Sub
    ''' <summary>
    ''' Re-keys the object without reloading, so the current values are written under the new key by
    ''' the next Store. Store inserts a row when none exists for that key. Returns False only for an
    ''' empty key.
    ''' </summary>
    Public Function Change_GUID_Daten(NewGUID_Daten As String) As Boolean
        If NewGUID_Daten.Trim = "" Then
            Return False
        End If
        ' An equal key is reported as success without marking a change, so Store stays a no-op if
        ' nothing else changed.
        If GUID_Equal(NewGUID_Daten, _GUID_Daten) Then
            Return True
        End If
        ' The raw argument is stored without FormatGUID_Std, and the GUID_Daten getter normalises
        ' it on read.
        _GUID_Daten = NewGUID_Daten
        _HasChanges = True
        Return True
    End Function

    ''' <summary>
    ''' Replaces the whole in-memory state with the stored row. Fields are assigned directly,
    ''' bypassing the setters, so no log entries are made and the object ends up unchanged.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim RecordSet As System.Data.DataSet


        ' Clearing first means every early exit below leaves defaults, not values from a
        ' previously loaded key.
        ClearData()

        ' Without a connection nothing is read, and the object stays at its cleared defaults.
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_Daten = "" Then Exit Sub

        ' The connection is opened on demand, and the code never closes it again, so it stays open
        ' after the read.
        If Application.Database.OLEDBConnection.State = ConnectionState.Closed Then
            Application.Database.OLEDBConnection.Open()
        End If

        'Zusatzdaten lesen
        RecordSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        ' A missing data set, table or row counts as no stored data yet, not as an error. A later
        ' Store with changes would then insert a row.
        If RecordSet Is Nothing Then Exit Sub
        If RecordSet.Tables.Count = 0 Then Exit Sub
        If RecordSet.Tables(0).Rows.Count = 0 Then Exit Sub


        ' Left keeps a database value to the same 4-character limit the setter applies, and NZ
        ' turns NULL into an empty string first.
        _Flugrichtung = Left(NZ(RecordSet.Tables(0).Rows(0)("Flugrichtung"), "").ToString, 4)
        _WWFlugrichtung = Left(NZ(RecordSet.Tables(0).Rows(0)("wwFlugrichtung"), "").ToString, 4)
        _Flugstrecke = NZ(RecordSet.Tables(0).Rows(0)("Flugstrecke"), 0)
        _WWFlugstrecke = NZ(RecordSet.Tables(0).Rows(0)("wwFlugstrecke"), 0)
        _Tagesdifferenz = NZ(RecordSet.Tables(0).Rows(0)("Tagesdifferenz"), 0)
        _WWTagesdifferenz = NZ(RecordSet.Tables(0).Rows(0)("wwTagesdifferenz"), 0)
        ' The read keeps up to 8 characters here, while the setter cuts to 6.
        _Zeitdifferenz = Left(NZ(RecordSet.Tables(0).Rows(0)("Zeitdifferenz"), "").ToString, 8)
        _WWZeitdifferenz = Left(NZ(RecordSet.Tables(0).Rows(0)("wwZeitdifferenz"), "").ToString, 8)
        ' NZ with Nothing keeps a NULL column as an empty Date?.
        _Geburt = NZ(RecordSet.Tables(0).Rows(0)("Geburt"), Nothing)
        ' A default DateTime that comes back from the read is turned into no date. The
        ' comparison with Date.MinValue does not depend on the current culture.
        If _Geburt.HasValue AndAlso _Geburt.Value = Date.MinValue Then _Geburt = Nothing
        _DatumWiedervorlage = NZ(RecordSet.Tables(0).Rows(0)("DatumWiedervorlage"), Nothing)
        If _DatumWiedervorlage.HasValue AndAlso _DatumWiedervorlage.Value = Date.MinValue Then _DatumWiedervorlage = Nothing
        _Lebensalter = Left(NZ(RecordSet.Tables(0).Rows(0)("Lebensalter"), "").ToString, 8)
        ' NZ falls back to 0, and the number is converted into the enum on assignment.
        _ID_UnklareMeldung = NZ(RecordSet.Tables(0).Rows(0)("ID_UnklareMeldung"), 0)
        _ID_Bearbeitungsstatus = NZ(RecordSet.Tables(0).Rows(0)("ID_Bearbeitungsstatus"), 0)

        _ID_Geschlecht = NZ(RecordSet.Tables(0).Rows(0)("ID_Geschlecht"), 0)
        _ID_AktuellerZustand = NZ(RecordSet.Tables(0).Rows(0)("ID_AktuellerZustand"), 0)
        _ID_Koerperseite = NZ(RecordSet.Tables(0).Rows(0)("ID_Koerperseite"), 0)
        _ID_Verletzung = NZ(RecordSet.Tables(0).Rows(0)("ID_Verletzung"), 0)
        _ID_Biotop = NZ(RecordSet.Tables(0).Rows(0)("ID_Biotop"), 0)
        ' The 0 fallback converts to False for the Boolean flags.
        _Flag_Publiziert = NZ(RecordSet.Tables(0).Rows(0)("Flag_Publiziert"), 0)
        _Flag_Benachrichtigt = NZ(RecordSet.Tables(0).Rows(0)("Flag_Benachrichtigt"), 0)
        _Flag_CoordsLocked = NZ(RecordSet.Tables(0).Rows(0)("Flag_CoordsLocked"), 0)
        _Flag_DataValid = NZ(RecordSet.Tables(0).Rows(0)("Flag_DataValid"), 0)
        _Flag_KorrekturDataValid = NZ(RecordSet.Tables(0).Rows(0)("Flag_KorrekturDataValid"), 0)
        _Flag_DruckstatusValid = NZ(RecordSet.Tables(0).Rows(0)("Flag_DruckstatusValid"), 0)

        _Aktenzeichen = NZ(RecordSet.Tables(0).Rows(0)("Aktenzeichen"), "")
        _Formular_ID = NZ(RecordSet.Tables(0).Rows(0)("Formular_ID"), "")
        ' ToString is applied before NZ, and DBNull.ToString gives an empty string, so a NULL
        ' column ends up as whatever FormatGUID_Std makes of an empty string.
        _GUID_Daten_Copy = FormatGUID_Std(NZ(RecordSet.Tables(0).Rows(0)("GUID_Daten_Copy").ToString, ""))
        _GUID_Daten_Original = FormatGUID_Std(NZ(RecordSet.Tables(0).Rows(0)("GUID_Daten_Original").ToString, ""))
        _WeitereBeobachter = NZ(RecordSet.Tables(0).Rows(0)("WeitereBeobachter").ToString, "")
        ' These use the nullable helpers rather than NZ, matching the Double? and Integer? fields
        ' that ClearData sets to Nothing.
        _LenFluegel = DBValueToNullableDouble(RecordSet.Tables(0).Rows(0)("LenFluegel"))
        _LenTeilfeder = DBValueToNullableDouble(RecordSet.Tables(0).Rows(0)("LenTeilfeder"))

        _Fett = DBValueToNullableInteger(RecordSet.Tables(0).Rows(0)("Fett"))
        _Muskel = DBValueToNullableInteger(RecordSet.Tables(0).Rows(0)("Muskel"))
        _Durchgang = DBValueToNullableInteger(RecordSet.Tables(0).Rows(0)("Durchgang"))

        _ID_Art_Wirtsvogel = NZ(RecordSet.Tables(0).Rows(0)("ID_Art_Wirtsvogel"), 0)
        _ID_Fundzustand = NZ(RecordSet.Tables(0).Rows(0)("ID_Fundzustand"), 0)
        _ID_Fundursache = NZ(RecordSet.Tables(0).Rows(0)("ID_Fundursache"), 0)
        _ID_Fundstatus = NZ(RecordSet.Tables(0).Rows(0)("ID_Fundstatus"), 0)
        _ID_BStatus_1 = NZ(RecordSet.Tables(0).Rows(0)("ID_BStatus_1"), 0)
        _ID_BStatus_2 = NZ(RecordSet.Tables(0).Rows(0)("ID_BStatus_2"), 0)
        _ID_BStatus_3 = NZ(RecordSet.Tables(0).Rows(0)("ID_BStatus_3"), 0)
        _ID_BStatus_4 = NZ(RecordSet.Tables(0).Rows(0)("ID_BStatus_4"), 0)

        _ID_VerifikationRing = NZ(RecordSet.Tables(0).Rows(0)("ID_VerifikationRing"), 0)
        _ID_Vorgang = NZ(RecordSet.Tables(0).Rows(0)("ID_Vorgang"), 0)

        ' The database column has the shortened name ID_Nachweissicherheit_Erst, and Store uses
        ' the same name.
        _ID_Nachweissicherheit_Erstbewertung = NZ(RecordSet.Tables(0).Rows(0)("ID_Nachweissicherheit_Erst"), 0)
        _Brutnummer = DBValueToNullableInteger(RecordSet.Tables(0).Rows(0)("Brutnummer"))
        _AnzahlUnberingt = DBValueToNullableInteger(RecordSet.Tables(0).Rows(0)("AnzahlUnberingt"))

        ' The row now matches the database, so nothing is pending.
        _HasChanges = False

        ' Drops any tblDatenZusatz log entries made before the reload, since they described edits
        ' that have now been discarded.
        Application.NetObjects.DatenLog.ClearLogs(clsDatenLog.eLogTable.tblDatenZusatz)
    End Sub
    ''' <summary>
    ''' Resets every persisted field to its default and forgets pending changes. GUID_Daten and
    ''' Application are left alone, so a reload can follow.
    ''' </summary>
    Private Sub ClearData()
        _Zeitdifferenz = ""
        _Tagesdifferenz = 0
        _Flugstrecke = 0.00
        _Flugrichtung = ""
        _WWZeitdifferenz = ""
        _WWTagesdifferenz = 0
        _WWFlugstrecke = 0.00
        _WWFlugrichtung = ""
        _Formular_ID = ""
        _Geburt = Nothing
        _DatumWiedervorlage = Nothing
        _Lebensalter = ""
        _ID_UnklareMeldung = 0
        _ID_Bearbeitungsstatus = 0
        _ID_Geschlecht = 0
        _ID_AktuellerZustand = 0
        _ID_Koerperseite = 0
        _ID_Verletzung = 0
        _ID_Biotop = 0
        _Flag_Publiziert = False
        _Flag_Benachrichtigt = False
        _Flag_CoordsLocked = False
        _Flag_DataValid = False
        _Flag_KorrekturDataValid = False
        _Flag_DruckstatusValid = False
        _Aktenzeichen = ""
        _GUID_Daten_Copy = ""
        _GUID_Daten_Original = ""
        _WeitereBeobachter = ""
        _LenTeilfeder = Nothing
        _LenFluegel = Nothing
        _ID_Art_Wirtsvogel = 0
        _ID_BStatus_1 = 0
        _ID_BStatus_2 = 0
        _ID_BStatus_3 = 0
        _ID_BStatus_4 = 0
        _ID_Fundstatus = 0
        _ID_Fundursache = 0
        _ID_Fundzustand = 0
        _ID_VerifikationRing = 0
        _ID_Vorgang = 0
        _ID_Nachweissicherheit_Erstbewertung = 0

        _AnzahlUnberingt = Nothing
        _Brutnummer = Nothing
        _Muskel = Nothing
        _Durchgang = Nothing

        _Fett = Nothing

        ' Clearing counts as no change, so a Store right after ClearData returns True without
        ' writing the defaults.
        _HasChanges = False

        ' Pending tblDatenZusatz log entries are dropped together with the values they describe.
        Application.NetObjects.DatenLog.ClearLogs(clsDatenLog.eLogTable.tblDatenZusatz)
    End Sub


    ''' <summary>
    ''' Writes all fields in one statement and returns True on success or when nothing changed. It
    ''' returns False without a connection, with an empty key, or when no row was affected.
    ''' UpdateChangeDate controls whether change dates are touched afterwards.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim SB As New StringBuilder

        ' This local shadows the Geburt property, so inside Store the name Geburt refers to the
        ' SQL text and the date is read from _Geburt.
        Dim Geburt As String
        Dim WiedervorlageDate As String

        ' The order of the guards matters: an unchanged object returns True before the key is
        ' checked, so even an empty key reports success when there is nothing to write.
        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If Not _HasChanges Then Return True
        If _GUID_Daten = "" Then Return False
        'Store Zusatzdaten
        If IsDate(_Geburt) Then
            Geburt = FormatDate(_Geburt, Application.Database.OLEDBConnection, False)
        Else
            Geburt = "NULL"
        End If
        If IsDate(_DatumWiedervorlage) Then
            WiedervorlageDate = FormatDate(_DatumWiedervorlage, Application.Database.OLEDBConnection, False)
        Else
            WiedervorlageDate = "NULL"
        End If

        ' An existing row for the key means UPDATE and no row means INSERT, so a first Store for a
        ' new key creates the row.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenZusatz", "GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
            ' The column list and the VALUES list must keep exactly the same order and count. A
            ' column moved in one place and not the other writes values into the wrong columns.
            SB.Append("INSERT INTO tblDatenZusatz (")
            SB.Append("GUID_Daten,")
            SB.Append("Zeitdifferenz,Tagesdifferenz,Flugstrecke,Flugrichtung,")
            SB.Append("wwZeitdifferenz,wwTagesdifferenz,wwFlugstrecke,wwFlugrichtung,")
            SB.Append("Geburt,Lebensalter,ID_UnklareMeldung,ID_Geschlecht,Flag_Publiziert,")
            SB.Append("ID_Koerperseite,ID_Verletzung,ID_AktuellerZustand,ID_Biotop,")
            SB.Append("LenFluegel,LenTeilfeder,Fett,Muskel,Durchgang,ID_Art_Wirtsvogel,ID_Fundzustand,ID_Fundursache,")
            SB.Append("ID_Fundstatus,ID_BStatus_1,ID_BStatus_2,ID_BStatus_3,ID_BStatus_4,")
            SB.Append("Flag_Benachrichtigt,Flag_CoordsLocked,Aktenzeichen,Flag_DataValid,Flag_KorrekturDataValid,Flag_DruckstatusValid,")
            SB.Append("DatumWiedervorlage,ID_Bearbeitungsstatus,ID_VerifikationRing,ID_Vorgang,ID_Nachweissicherheit_Erst,")
            SB.Append("GUID_Daten_Copy,GUID_Daten_Original,WeitereBeobachter,")
            SB.Append("AnzahlUnberingt,Brutnummer,Formular_ID")
            SB.Append(") VALUES (")
            ' The key is formatted with FormatGUID for this connection, the same way as in the
            ' DCount and WHERE clauses.
            SB.Append(FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & ",")
            SB.Append(FormatValue(_Zeitdifferenz, True, True, "") & "," & FormatValue(_Tagesdifferenz, False, False, "") & "," & FormatValue(_Flugstrecke, False, False, "") & "," & FormatValue(_Flugrichtung, True, True, "") & ",")
            SB.Append(FormatValue(_WWZeitdifferenz, True, True, "") & "," & FormatValue(_WWTagesdifferenz, False, False, "") & "," & FormatValue(_WWFlugstrecke, False, False, "") & "," & FormatValue(_WWFlugrichtung, True, True, "") & ",")
            SB.Append(Geburt & "," & FormatValue(_Lebensalter, True, True, "") & "," & FormatValue(CInt(_ID_UnklareMeldung), False, False, "") & "," & FormatValue(CInt(_ID_Geschlecht), False, False, "") & "," & FormatBoolean(_Flag_Publiziert, Application.Database.OLEDBConnection) & ",")
            SB.Append(FormatValue(_ID_Koerperseite, False, False, "") & "," & FormatValue(_ID_Verletzung, False, False, "") & "," & FormatValue(_ID_AktuellerZustand, False, False, "") & "," & FormatValue(_ID_Biotop, False, False, "") & ",")

            ' ToString uses the current culture, so under a German culture 12.5 becomes "12,5".
            ' The comma is replaced with a dot so that the SQL text carries a dot as the decimal
            ' separator.
            SB.Append(FormatValue(_LenFluegel.ToString.Replace(",", "."), False, True, "") & "," & FormatValue(_LenTeilfeder.ToString.Replace(",", "."), False, True, "") & "," & FormatValue(_Fett.ToString, False, True, "") & "," & FormatValue(_Muskel.ToString, False, True, "") & "," & FormatValue(_Durchgang.ToString, False, True, "") & ",")
            SB.Append(FormatValue(_ID_Art_Wirtsvogel, False, False, "") & "," & FormatValue(_ID_Fundzustand, False, False, "") & "," & FormatValue(_ID_Fundursache, False, False, "") & ",")
            SB.Append(FormatValue(_ID_Fundstatus, False, False, "") & "," & FormatValue(_ID_BStatus_1, False, False, "") & "," & FormatValue(_ID_BStatus_2, False, False, "") & ",")
            SB.Append(FormatValue(_ID_BStatus_3, False, False, "") & "," & FormatValue(_ID_BStatus_4, False, False, "") & ",")

            SB.Append(FormatBoolean(_Flag_Benachrichtigt, Application.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_CoordsLocked, Application.Database.OLEDBConnection) & "," & FormatValue(_Aktenzeichen, True, True, "") & "," & FormatBoolean(_Flag_DataValid, Application.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_KorrekturDataValid, Application.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_DruckstatusValid, Application.Database.OLEDBConnection) & ",")
            SB.Append(WiedervorlageDate & "," & FormatValue(CInt(_ID_Bearbeitungsstatus), False, False, "") & "," & FormatValue(_ID_VerifikationRing, False, False, "") & "," & FormatValue(_ID_Vorgang, False, False, "") & "," & FormatValue(_ID_Nachweissicherheit_Erstbewertung, False, False, "") & ",")
            ' Both link keys are written through FormatGUID, the same as the main key.
            SB.Append(FormatGUID(_GUID_Daten_Copy, Application.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Daten_Original, Application.Database.OLEDBConnection, ",", True) & "," & FormatValue(_WeitereBeobachter, True, True, "") & ",")
            ' The last value is followed by no comma, and the closing parenthesis comes next.
            SB.Append(FormatValue(_AnzahlUnberingt, False, True, "0") & "," & FormatValue(_Brutnummer, False, True, "0") & "," & FormatValue(_Formular_ID, True, True, ""))
            SB.Append(")")

            Application.NetObjects.Query.InitQuery(SB.ToString)
        Else
            ' The UPDATE writes every column, not just the changed ones, so it always matches the
            ' in-memory state.
            SB.Append("UPDATE tblDatenZusatz SET ")
            SB.Append("Zeitdifferenz=" & FormatValue(_Zeitdifferenz, True, True, "") & ",Tagesdifferenz=" & FormatValue(_Tagesdifferenz, False, False, "") & ",Flugstrecke=" & FormatValue(_Flugstrecke, False, False, "") & ",Flugrichtung=" & FormatValue(_Flugrichtung, True, True, "") & ",")
            SB.Append("wwZeitdifferenz=" & FormatValue(_WWZeitdifferenz, True, True, "") & ",wwTagesdifferenz=" & FormatValue(_WWTagesdifferenz, False, False, "") & ",wwFlugstrecke=" & FormatValue(_WWFlugstrecke, False, False, "") & ",wwFlugrichtung=" & FormatValue(_WWFlugrichtung, True, True, "") & ",")
            SB.Append("Geburt=" & Geburt & ",Lebensalter=" & FormatValue(_Lebensalter, True, True, "") & ",ID_UnklareMeldung=" & FormatValue(CInt(_ID_UnklareMeldung), False, False, "") & ",ID_Geschlecht=" & FormatValue(CInt(_ID_Geschlecht), False, False, "") & ",Flag_Publiziert=" & FormatBoolean(_Flag_Publiziert, Application.Database.OLEDBConnection) & ",")
            SB.Append("ID_Koerperseite=" & FormatValue(_ID_Koerperseite, False, False, "") & ",ID_AktuellerZustand=" & FormatValue(_ID_AktuellerZustand, False, False, "") & ",ID_Verletzung=" & FormatValue(_ID_Verletzung, False, False, "") & ",ID_Biotop=" & FormatValue(_ID_Biotop, False, False, "") & ",")
            ' The same decimal comma replacement as in the INSERT branch is applied to both
            ' lengths.
            SB.Append("LenFluegel=" & FormatValue(_LenFluegel.ToString.Replace(",", "."), False, True, "") & ",LenTeilfeder=" & FormatValue(_LenTeilfeder.ToString.Replace(",", "."), False, True, "") & ",Fett=" & FormatValue(_Fett.ToString, False, True, "") & ",Muskel=" & FormatValue(_Muskel.ToString, False, True, "") & ",Durchgang=" & FormatValue(_Durchgang.ToString, False, True, "") & ",")
            SB.Append("ID_Art_Wirtsvogel=" & FormatValue(_ID_Art_Wirtsvogel, False, False, "") & ",ID_Fundzustand=" & FormatValue(_ID_Fundzustand, False, False, "") & ",")
            SB.Append("ID_Fundursache=" & FormatValue(_ID_Fundursache, False, False, "") & ",ID_Fundstatus=" & FormatValue(_ID_Fundstatus, False, False, "") & ",")
            SB.Append("ID_BStatus_1=" & FormatValue(_ID_BStatus_1, False, False, "") & ",ID_BStatus_2=" & FormatValue(_ID_BStatus_2, False, False, "") & ",")
            SB.Append("ID_BStatus_3=" & FormatValue(_ID_BStatus_3, False, False, "") & ",ID_BStatus_4=" & FormatValue(_ID_BStatus_4, False, False, "") & ",")
            SB.Append("DatumWiedervorlage=" & WiedervorlageDate & ",ID_Bearbeitungsstatus=" & FormatValue(CInt(_ID_Bearbeitungsstatus), False, False, "") & ",ID_VerifikationRing=" & FormatValue(_ID_VerifikationRing, False, False, "") & ",ID_Vorgang=" & FormatValue(_ID_Vorgang, False, False, "") & ",ID_Nachweissicherheit_Erst=" & FormatValue(_ID_Nachweissicherheit_Erstbewertung, False, False, "") & ",")
            SB.Append("Flag_Benachrichtigt=" & FormatBoolean(_Flag_Benachrichtigt, Application.Database.OLEDBConnection) & ",Flag_CoordsLocked=" & FormatBoolean(_Flag_CoordsLocked, Application.Database.OLEDBConnection) & ",Aktenzeichen=" & FormatValue(_Aktenzeichen, True, True, "") & ",Flag_DataValid=" & FormatBoolean(_Flag_DataValid, Application.Database.OLEDBConnection) & ",Flag_KorrekturDataValid=" & FormatBoolean(_Flag_KorrekturDataValid, Application.Database.OLEDBConnection) & ",Flag_DruckstatusValid=" & FormatBoolean(_Flag_DruckstatusValid, Application.Database.OLEDBConnection) & ",")
            SB.Append("GUID_Daten_Copy=" & FormatGUID(_GUID_Daten_Copy, Application.Database.OLEDBConnection, ",", True) & ",GUID_Daten_Original=" & FormatGUID(_GUID_Daten_Original, Application.Database.OLEDBConnection, ",", True) & ",")
            SB.Append("WeitereBeobachter=" & FormatValue(_WeitereBeobachter, True, True, "") & ",")
            SB.Append("AnzahlUnberingt=" & FormatValue(_AnzahlUnberingt, False, True, "0") & ",Brutnummer=" & FormatValue(_Brutnummer, False, True, "0") & ",Formular_ID=" & FormatValue(_Formular_ID, True, True, ""))
            ' Only the row of the current key is updated. After Change_GUID_Daten this is the new
            ' key, and the old row is left as it is.
            SB.Append(" WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True))

            Application.NetObjects.Query.InitQuery(SB.ToString)
        End If
        ' Success is measured by the affected row count. Only then are the collected log entries
        ' stored and cleared.
        If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            Application.NetObjects.DatenLog.Store(clsDatenLog.eLogTable.tblDatenZusatz)
            Application.NetObjects.DatenLog.ClearLogs(clsDatenLog.eLogTable.tblDatenZusatz)

            ' Updates the change dates for this key in both tblDaten and tblTrash through
            ' clsCloudTables, unless the caller turned this off.
            If UpdateChangeDate Then
                clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
                clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblTrash, _GUID_Daten, "")
            End If

            ' Reset only after a successful write, so a later Store call does nothing until a
            ' setter changes a value again.
            _HasChanges = False

        Else
            ' On zero affected rows, _HasChanges and the pending log entries stay as they are, so
            ' another Store call tries the same write again.
            Return False
        End If
        Return True

    End Function


End Class
