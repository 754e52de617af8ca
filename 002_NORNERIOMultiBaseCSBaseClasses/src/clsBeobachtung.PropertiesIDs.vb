' Holds the coded attributes of an observation, as lookup IDs and GUID references. Most setters
' skip assignments that change nothing, call FillJoinData, set _HasChanges and, when the
' IsLogForDaten option is on, write the old and new values to DatenLog under _GUID_Daten. Many
' also log a second row with the German display text of both values from MemoryData.GetValue, and
' after the backing field changes they set the matching cached member (for example _Alter for
' ID_Alter) to Nothing. The GUID properties map the all-zero GUID to an empty string, compare with
' GUID_Equal and return and store the FormatGUID_Std form. ID_Datenbankherkunft has no field of
' its own and goes through clsDatenbankherkunftData into GUID_Datenbankherkunft, while the species
' setters normalise input with GetValidID_Art and ID_Art also refreshes the category.
Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtung
#Region "Properties"
    ''' <summary>
    ''' Integer lookup ID whose setter is the template for most ID properties below: exit on an
    ''' equal value, FillJoinData, flag the change, optional two-row log, assign, then drop the
    ''' cached Alter. Setting 5 when the field already holds 5 returns at the first check, so
    ''' neither FillJoinData nor the log runs and _HasChanges keeps its current state.
    ''' </summary>
    Public Property ID_Alter As Integer
        Get
            Return _ID_Alter
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Alter = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            ' The flag is only ever raised in this file, never cleared, so changing 3 to 4 and
            ' then back to 3 still leaves the record marked as changed.
            _HasChanges = True
            ' Logging is switched globally by the IsLogForDaten option; when it is off, only
            ' FillJoinData, the flag, the field and the cache are affected.
            If _App.Optionen.Options.IsLogForDaten Then
                ' The old value is read through the ID_Alter getter, which still returns the
                ' previous number because the field is assigned only further down; moving the
                ' assignment above this block would log the new value as both old and new.
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Alter", CStr(ID_Alter), CStr(value), "", "")
                ' Second row with the German display text for the old and new IDs, so the log can
                ' be read without the lookup table; both lookups run against MemoryData on every
                ' logged change.
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Alter", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, CStr(ID_Alter), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, CStr(value), clsEnums.eSprache.German), "", "")
            End If
            _ID_Alter = value

            'memory-data auf nothing setzen
            _Alter = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Tolerance ID. Any value is ignored while the observation belongs to a location (_GUID_Ort
    ''' not blank after Trim) unless Flag_Basisort is set. This check comes before the equality
    ''' test, so such assignments return silently with no FillJoinData, flag or log. The condition
    ''' uses And, so both operands are always evaluated.
    ''' </summary>
    Public Property ID_Toleranz As Integer
        Get
            Return _ID_Toleranz
        End Get
        Set(value As Integer)
            'wenn ein Ort aufgezogen ist, dann wird beim Basisort "toleranz" gesetzt, nicht bei den einzelnen beobachtungen
            If _GUID_Ort.Trim <> "" And Not Flag_Basisort Then Exit Property
            'ueberpruefen, ob was geaendert wurde
            If _ID_Toleranz = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Toleranz", CStr(ID_Toleranz), CStr(value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Toleranz", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, CStr(ID_Toleranz), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            ' Assigned only after both log rows have read the old value through the getter.
            _ID_Toleranz = value

            'memory-data auf nothing setzen
            _Toleranz = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Quality ID, with the same sequence as ID_Alter; its display text comes from the Qualitaet
    ''' lookup and the cached _Qualitaet is dropped after the change.
    ''' </summary>
    Public Property ID_Qualitaet As Integer
        Get
            Return _ID_Qualitaet
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Qualitaet = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Qualitaet", CStr(ID_Qualitaet), CStr(value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Qualitaet", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, CStr(ID_Qualitaet), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _ID_Qualitaet = value

            'memory-data auf nothing setzen
            _Qualitaet = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Species ID. Unlike most ID setters it does not call FillJoinData, and its change is logged
    ''' whether IsLogForDaten is on or off.
    ''' </summary>
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            ' The incoming value is replaced by GetValidID_Art before the comparison, so an input
            ' that normalises to the current ID counts as no change and leaves _HasChanges
            ' untouched.
            value = _App.NetObjects.Functions.GetValidID_Art(_App, value)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Art = value Then Exit Property

            _HasChanges = True
            ' Only the numeric IDs are logged here; no display-text row is written for the
            ' species.
            _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Art", CStr(ID_Art), CStr(value), "", "")
            _ID_Art = value

            'memory-data auf nothing setzen
            _Art = Nothing

            ' Keeps the category in step with the species: the IDKategorieFromIDArt lookup returns
            ' a string, Val turns it into a number and CType maps it onto eKategorie. A result of
            ' "7" sets the category to eKategorie value 7, and an empty or non-numeric result
            ' gives 0.
            _ID_Kategorie = CType(Val(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.IDKategorieFromIDArt, CStr(_ID_Art), clsEnums.eSprache.German)), clsEnums.eKategorie)
            ' The category field is written directly rather than through a property, and its
            ' cached object is dropped together with the cached species.
            _Kategorie = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Separate species ID kept beside ID_Art, normalised with GetValidID_Art like ID_Art and
    ''' logged whether IsLogForDaten is on or off, but with no FillJoinData and no cached member to
    ''' clear. IsNegativnachweis below reads ID_Art, not this field.
    ''' </summary>
    Public Property ID_Art_Negativnachweis As Integer
        Get
            Return _ID_Art_Negativnachweis
        End Get
        Set(value As Integer)
            value = _App.NetObjects.Functions.GetValidID_Art(_App, value)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Art_Negativnachweis = value Then Exit Property

            _HasChanges = True
            _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Art_Negativnachweis", CStr(ID_Art_Negativnachweis), CStr(value), "", "")
            _ID_Art_Negativnachweis = value
        End Set
    End Property
    ''' <summary>
    ''' Same sequence as ID_Art_Negativnachweis for its own species ID; the parameter appears as
    ''' Value in the body, which VB treats as the same identifier as value.
    ''' </summary>
    Public Property ID_Art_NichtKartiert As Integer
        Get
            Return _ID_Art_NichtKartiert
        End Get
        Set(value As Integer)
            Value = _App.NetObjects.Functions.GetValidID_Art(_App, Value)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Art_NichtKartiert = Value Then Exit Property

            _HasChanges = True
            _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Art_NichtKartiert", CStr(ID_Art_NichtKartiert), CStr(Value), "", "")
            _ID_Art_NichtKartiert = Value
        End Set
    End Property
    ''' <summary>
    ''' Behaviour ID with the full ID_Alter sequence, including the display-text row from the
    ''' Verhalten lookup.
    ''' </summary>
    Public Property ID_Verhalten As Integer
        Get
            Return _ID_Verhalten
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Verhalten = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Verhalten", CStr(ID_Verhalten), CStr(value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Verhalten", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, CStr(ID_Verhalten), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _ID_Verhalten = value

            'memory-data auf nothing setzen
            _Verhalten = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Observer reference; the getter formats the stored string on each read, so callers always
    ''' receive the FormatGUID_Std form.
    ''' </summary>
    Public Property GUID_Beobachter As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            ' The all-zero GUID is mapped to an empty string before comparing, so assigning
            ' Guid.Empty to a record with no observer is a no-op, and assigning it to one with an
            ' observer clears the reference.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            'ueberpruefen, ob was geaendert wurde
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Beobachter, value) Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            ' Reached only when GUID_Equal reports a real difference, so re-assigning the same
            ' GUID in different letter case or format does not mark the record as changed,
            ' assuming GUID_Equal compares the normalised forms.
            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                ' The old value is read through the property and is therefore logged formatted,
                ' while the new value is logged as passed in after the empty-GUID mapping.
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Beobachter", (GUID_Beobachter), (value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Beobachter", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, CStr(GUID_Beobachter), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            ' Stored formatted; this setter formats value as given, whereas the other GUID setters
            ' trim it first.
            _GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value)

            'memory-data auf nothing setzen
            _Beobachter = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Reproduction ID with the full ID_Alter sequence and a display-text row from the Reproduktion
    ''' lookup.
    ''' </summary>
    Public Property ID_Reproduktion As Integer
        Get
            Return _ID_Reproduktion
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Reproduktion = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Reproduktion", CStr(ID_Reproduktion), CStr(value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Reproduktion", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, CStr(ID_Reproduktion), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _ID_Reproduktion = value

            'memory-data auf nothing setzen
            _Reproduktion = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Evidence-type ID with the full ID_Alter sequence and a display-text row from the Nachweistyp
    ''' lookup.
    ''' </summary>
    Public Property ID_Nachweistyp As Integer
        Get
            Return _ID_Nachweistyp
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Nachweistyp = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Nachweistyp", CStr(ID_Nachweistyp), CStr(value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Nachweistyp", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, CStr(ID_Nachweistyp), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _ID_Nachweistyp = value

            'memory-data auf nothing setzen
            _Nachweistyp = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Import reference. The setter only checks for a change, sets the flag and stores the value,
    ''' with no FillJoinData, no log entry and no cached member to clear.
    ''' </summary>
    Public Property GUID_Import As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            'ueberpruefen, ob was geaendert wurde
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Import, value) Then Exit Property

            _HasChanges = True
            ' Trimmed, then formatted, so surrounding blanks in the input never reach the field.
            _GUID_Import = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
        End Set
    End Property
    ''' <summary>
    ''' Origin reference following the full GUID sequence, with a display-text row from the Herkunft
    ''' lookup.
    ''' </summary>
    Public Property GUID_Herkunft As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Herkunft)
        End Get
        Set(value As String)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Herkunft, value) Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Herkunft", (GUID_Herkunft), (value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Herkunft", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herkunft, CStr(GUID_Herkunft), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herkunft, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            ' Trimmed and formatted before storing; the cached _Herkunft is dropped afterwards
            ' because the looked-up value it was built from has changed.
            _GUID_Herkunft = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)

            'in der kopie der beobachtung auf nothing gesetzt weil der Memorywert sich geaendert hat
            _Herkunft = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Reference to whoever made the identification, following the full GUID sequence.
    ''' </summary>
    Public Property GUID_Bestimmer As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Bestimmer)
        End Get
        Set(value As String)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Bestimmer, value) Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Bestimmer", (GUID_Bestimmer), (value), "", "")
                ' Display text is resolved through the Beobachter lookup type, so this reference
                ' is read from the same list as GUID_Beobachter.
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Bestimmer", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, CStr(GUID_Bestimmer), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _GUID_Bestimmer = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
            'memory-data auf nothing setzen
            _Bestimmer = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Reference to the checking person, following the same sequence as GUID_Bestimmer.
    ''' </summary>
    Public Property GUID_GeprueftVon As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_GeprueftVon)
        End Get
        Set(value As String)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_GeprueftVon, value) Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_GeprueftVon", GUID_GeprueftVon, value, "", "")
                ' The readable row is labelled "Geprüft von" and, like the Bestimmer row, is
                ' resolved through the Beobachter lookup.
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Geprüft von", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, CStr(GUID_GeprueftVon), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _GUID_GeprueftVon = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
            'memory-data auf nothing setzen
            _GeprueftVon = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Collection reference following the full GUID sequence, with a display-text row from the
    ''' Sammlung lookup.
    ''' </summary>
    Public Property GUID_Sammlung As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Sammlung)
        End Get
        Set(value As String)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Sammlung, value) Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Sammlung", GUID_Sammlung, value, "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Sammlung", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Sammlung, CStr(GUID_Sammlung), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Sammlung, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _GUID_Sammlung = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
            'memory-data auf nothing setzen
            _Sammlung = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Derived property with no backing field of its own: each read and each write converts through
    ''' clsDatenbankherkunftData, and the only stored state is _GUID_Datenbankherkunft.
    ''' </summary>
    Public Property ID_Datenbankherkunft As Integer
        'hier den memory aufrufen, und ausgehend von der guid_datenbankherkunft den wert abfragen
        'ist evtl. zeitaufwendig
        Get
            ' A blank reference and the all-zero GUID both give 0 without a lookup; these tests
            ' use the formatted property, while the lookup below receives the raw field.
            If GUID_Datenbankherkunft.Trim.ToLower = "" Then
                Return 0
            Else
                If GUID_Datenbankherkunft.Trim.ToLower = System.Guid.Empty.ToString.Trim.ToLower Then
                    Return 0
                Else
                    Return clsDatenbankherkunftData.ID_Datenbankherkunft(_GUID_Datenbankherkunft)
                End If
            End If
        End Get
        Set(value As Integer)
            ' An ID for which the lookup returns a blank GUID is ignored and the current reference
            ' is kept. Otherwise the write goes through the GUID_Datenbankherkunft setter, so
            ' change detection, FillJoinData, logging and cache clearing all happen there.
            Dim strGUID_Datenbankherkunft As String = clsDatenbankherkunftData.GUID_Datenbankherkunft(value)
            If strGUID_Datenbankherkunft.Trim = "" Then
                Exit Property
            Else
                GUID_Datenbankherkunft = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Datenbankherkunft)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Database-origin reference, and the sole storage behind ID_Datenbankherkunft; reading that ID
    ''' depends on what this setter stores.
    ''' </summary>
    Public Property GUID_Datenbankherkunft As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Datenbankherkunft)
        End Get
        Set(value As String)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Datenbankherkunft, value) Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            ' Only the raw GUIDs are logged; there is no display-text row for this reference.
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Datenbankherkunft", GUID_Datenbankherkunft, value, "", "")

            _GUID_Datenbankherkunft = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
            'memory-data auf nothing setzen
            _Datenbankherkunft = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Habitat ID with the full ID_Alter sequence and a display-text row from the Habitat lookup.
    ''' </summary>
    Public Property ID_Habitat As Integer
        Get
            Return _ID_Habitat
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Habitat = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Habitat", CStr(ID_Habitat), CStr(value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Habitat", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Habitat, CStr(ID_Habitat), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Habitat, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _ID_Habitat = value

            'memory-data auf nothing setzen
            _Habitat = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Material ID; from here on several ID setters log only the numeric values, with no
    ''' display-text row.
    ''' </summary>
    Public Property ID_Material As Integer
        Get
            Return _ID_Material
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Material = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Material", CStr(ID_Material), CStr(value), "", "")

            _ID_Material = value

            'memory-data auf nothing setzen
            _Material = Nothing
        End Set
    End Property
    Public Property ID_Besatz As Integer
        Get
            Return _ID_Besatz
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Besatz = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            ' The log row is keyed as _ID_Besatz and takes its old value straight from the backing
            ' field, which holds the same number the getter returns.
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "_ID_Besatz", CStr(_ID_Besatz), CStr(value), "", "")

            _ID_Besatz = value
            'memory-data auf nothing setzen
            _Besatz = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Territory-status ID, logging only the numeric old and new values.
    ''' </summary>
    Public Property ID_Revierstatus As Integer
        Get
            Return _ID_Revierstatus
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Revierstatus = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Revierstatus", CStr(ID_Revierstatus), CStr(value), "", "")

            _ID_Revierstatus = value

            'memory-data auf nothing setzen
            _Revierstatus = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Unit ID, one of the later setters that also writes a display-text row, from the Einheit
    ''' lookup.
    ''' </summary>
    Public Property ID_Einheit As Integer
        Get
            Return _ID_Einheit
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Einheit = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Einheit", CStr(ID_Einheit), CStr(value), "", "")
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "Einheit", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, CStr(ID_Einheit), clsEnums.eSprache.German), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, CStr(value), clsEnums.eSprache.German), "", "")
            End If

            _ID_Einheit = value

            'memory-data auf nothing setzen
            _Einheit = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Usage ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Verwendung As Integer
        Get
            Return _ID_Verwendung
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Verwendung = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Verwendung", CStr(ID_Verwendung), CStr(value), "", "")

            _ID_Verwendung = value

            'memory-data auf nothing setzen
            _Verwendung = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Release-precision ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Herausgabegenauigkeit As Integer
        Get
            Return _ID_Herausgabegenauigkeit
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Herausgabegenauigkeit = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Herausgabegenauigkeit", CStr(ID_Herausgabegenauigkeit), CStr(value), "", "")

            _ID_Herausgabegenauigkeit = value

            'memory-data auf nothing setzen
            _Herausgabegenauigkeit = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Roost-type ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Quartiertyp As Integer
        Get
            Return _ID_Quartiertyp
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Quartiertyp = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Quartiertyp", CStr(ID_Quartiertyp), CStr(value), "", "")

            _ID_Quartiertyp = value

            'memory-data auf nothing setzen
            _Quartiertyp = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Stage ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Stadium As Integer
        Get
            Return _ID_Stadium
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Stadium = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Stadium", CStr(ID_Stadium), CStr(value), "", "")

            _ID_Stadium = value

            'memory-data auf nothing setzen
            _Stadium = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Substrate-condition ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Substratzustand As Integer
        Get
            Return _ID_Substratzustand
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Substratzustand = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Substratzustand", CStr(ID_Substratzustand), CStr(value), "", "")

            _ID_Substratzustand = value

            'memory-data auf nothing setzen
            _Substratzustand = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Host-tree ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Traegerbaum As Integer
        Get
            Return _ID_Traegerbaum
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Traegerbaum = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Traegerbaum", CStr(ID_Traegerbaum), CStr(value), "", "")

            _ID_Traegerbaum = value

            'memory-data auf nothing setzen
            _Traegerbaum = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Worked out on each read from the current ID_Art by clsGlobalFunctions; nothing is cached, so
    ''' the result follows any later change to ID_Art.
    ''' </summary>
    Public ReadOnly Property IsDummyArt As Boolean
        Get
            Return clsGlobalFunctions.IsDummyArt(ID_Art)
        End Get
    End Property
    ''' <summary>
    ''' Reads ID_Art, not ID_Art_Negativnachweis, so it reflects only the main species code.
    ''' </summary>
    Public ReadOnly Property IsNegativnachweis As Boolean
        Get
            Return clsGlobalFunctions.IsNegativnachweis(ID_Art)
        End Get
    End Property
    ''' <summary>
    ''' Also derived from ID_Art, not from ID_Art_NichtKartiert.
    ''' </summary>
    Public ReadOnly Property IsNichtKartiert As Boolean
        Get
            Return clsGlobalFunctions.IsNichtKartiert(ID_Art)
        End Get
    End Property
    ''' <summary>
    ''' Growth-site ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Wuchsstelle As Integer
        Get
            Return _ID_Wuchsstelle
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Wuchsstelle = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Wuchsstelle", CStr(ID_Wuchsstelle), CStr(value), "", "")

            _ID_Wuchsstelle = value

            'memory-data auf nothing setzen
            _Wuchsstelle = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Substrate ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Substrat As Integer
        Get
            Return _ID_Substrat
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Substrat = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Substrat", CStr(ID_Substrat), CStr(value), "", "")

            _ID_Substrat = value

            'memory-data auf nothing setzen
            _Substrat = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Layer ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Schicht As Integer
        Get
            Return _ID_Schicht
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Schicht = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Schicht", CStr(ID_Schicht), CStr(value), "", "")

            _ID_Schicht = value

            'memory-data auf nothing setzen
            _Schicht = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Coverage ID, logging only the numeric values.
    ''' </summary>
    Public Property ID_Deckungsgrad As Integer
        Get
            Return _ID_Deckungsgrad
        End Get
        Set(value As Integer)
            'ueberpruefen, ob was geaendert wurde
            If _ID_Deckungsgrad = value Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Deckungsgrad", CStr(ID_Deckungsgrad), CStr(value), "", "")

            _ID_Deckungsgrad = value

            'memory-data auf nothing setzen
            _Deckungsgrad = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Atlas reference following the GUID sequence; the log gets only the raw GUIDs and no display
    ''' text.
    ''' </summary>
    Public Property GUID_Atlas As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Atlas)
        End Get
        Set(value As String)
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(System.Guid.Empty.ToString, value) Then
                value = ""
            End If
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Atlas, value) Then Exit Property

            'sicherstellen, dass die daten an der richtigen stelle geschrieben werden
            FillJoinData()

            _HasChanges = True
            If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "GUID_Atlas", GUID_Atlas, value, "", "")

            ' Trimmed and formatted before storing, after which the cached _Atlas is dropped so it
            ' no longer holds the previous reference.
            _GUID_Atlas = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
            'memory-data auf nothing setzen
            _Atlas = Nothing
        End Set
    End Property

#End Region

End Class
