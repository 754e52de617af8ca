' Exposes one observation record's editable fields: lookup texts, location, raster cells, dates
' and counts. The lookup-text properties (Schicht, Deckungsgrad, Wuchsstelle, Substrat) read their
' text by ID from a lookup table, cache it, and on set map the text back to an ID. Each other
' setter compares the new value with the current one and only on a real change sets _HasChanges
' and, if IsLogForDaten is on, records old and new value through DatenLog. Location setters only
' act while _GUID_Ort is empty or Flag_Basisort is set, raster values are computed on first read,
' and Datum, Monat and Jahr are kept consistent with each other.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsBeobachtung

    Public Property Schicht As String
        Get
            ' FillJoinData runs before the cache check. The database is queried only when _Schicht
            ' is still Nothing after that call.
            Call FillJoinData()
            If _Schicht Is Nothing Then
                ' If no row matches _ID_Schicht, NZ turns the result into "". That cached "" is
                ' not Nothing, so later reads return it without querying again.
                _Schicht = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Schicht", "tblSchichten", "ID_Schicht=" & _ID_Schicht, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If

            Return _Schicht
        End Get
        Set(ByVal value As String)
            ' The value is trimmed before the check, so it must not be Nothing. While the cache is
            ' Nothing, the lookup always runs. Otherwise text that differs only in outer spaces
            ' counts as unchanged.
            If _Schicht Is Nothing OrElse Not _Schicht.Trim = value.Trim Then
                Dim newID_Schicht As Integer
                ' On PostgreSQL and MySQL both sides are upper-cased, so "abc" finds a row stored
                ' as "ABC". Other systems use plain equality. Single quotes are doubled so the
                ' text stays inside the SQL literal, for example a'b becomes 'a''b'.
                Select Case _App.Database.DBMS
                    Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        newID_Schicht = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Schicht", "tblSchichten", "UPPER(Schicht)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        newID_Schicht = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Schicht", "tblSchichten", "Schicht='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select

                ' Text with no matching row yields 0 through NZ, and the ID is then left as it
                ' was. Unknown text is dropped without an error. The ID property is assigned
                ' rather than the field, and _Schicht itself is not set here.
                If newID_Schicht > 0 Then
                    ID_Schicht = newID_Schicht
                End If
            End If
        End Set
    End Property

    Public Property Deckungsgrad As String
        Get
            ' Same lazy lookup as Schicht. FillJoinData runs first, and a missing row caches "" so
            ' it is not fetched again.
            Call FillJoinData()
            If _Deckungsgrad Is Nothing Then
                _Deckungsgrad = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Deckungsgrad", "tblDeckungsgrad", "ID_Deckungsgrad=" & _ID_Deckungsgrad, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _Deckungsgrad
        End Get
        Set(ByVal value As String)
            ' Same text-to-ID mapping as Schicht, against tblDeckungsgrad. The comparison is
            ' case-insensitive only on PostgreSQL and MySQL, and an unmatched text leaves
            ' ID_Deckungsgrad unchanged.
            If _Deckungsgrad Is Nothing OrElse Not _Deckungsgrad.Trim = value.Trim Then
                Dim newID_Deckungsgrad As Integer
                Select Case _App.Database.DBMS
                    Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        newID_Deckungsgrad = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Deckungsgrad", "tblDeckungsgrad", "UPPER(Deckungsgrad)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        newID_Deckungsgrad = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Deckungsgrad", "tblDeckungsgrad", "Deckungsgrad='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select

                ' An ID of 0 means no row was found, so it is never written.
                If newID_Deckungsgrad > 0 Then
                    ID_Deckungsgrad = newID_Deckungsgrad
                End If
            End If
        End Set
    End Property

    Public Property Wuchsstelle As String
        Get
            ' Cached lookup of the text for _ID_Wuchsstelle, filled at most once while the cache
            ' is Nothing.
            Call FillJoinData()
            If _Wuchsstelle Is Nothing Then
                _Wuchsstelle = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wuchsstelle", "tblWuchsstelle", "ID_Wuchsstelle=" & _ID_Wuchsstelle, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _Wuchsstelle
        End Get
        Set(ByVal value As String)
            ' Maps the trimmed text to an ID in tblWuchsstelle. Quotes are doubled, and an unknown
            ' text keeps the current ID.
            If _Wuchsstelle Is Nothing OrElse Not _Wuchsstelle.Trim = value.Trim Then
                Dim newID_Wuchsstelle As Integer
                Select Case _App.Database.DBMS
                    Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        newID_Wuchsstelle = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Wuchsstelle", "tblWuchsstelle", "UPPER(Wuchsstelle)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        newID_Wuchsstelle = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Wuchsstelle", "tblWuchsstelle", "Wuchsstelle='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select

                If newID_Wuchsstelle > 0 Then
                    ID_Wuchsstelle = newID_Wuchsstelle
                End If
            End If
        End Set
    End Property

    Public Property Substrat As String
        Get
            ' Cached lookup of the text for _ID_Substrat, with "" stored when no row matches.
            Call FillJoinData()
            If _Substrat Is Nothing Then
                _Substrat = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Substrat", "tblSubstrat", "ID_Substrat=" & _ID_Substrat, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), ""))
            End If
            Return _Substrat
        End Get
        Set(ByVal value As String)
            ' Maps the trimmed text to an ID in tblSubstrat, using the same DBMS-dependent
            ' matching as the other lookup texts.
            If _Substrat Is Nothing OrElse Not _Substrat.Trim = value.Trim Then
                Dim newID_Substrat As Integer
                Select Case _App.Database.DBMS
                    Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                        newID_Substrat = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Substrat", "tblSubstrat", "UPPER(Substrat)=UPPER('" & value.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                    Case Else
                        newID_Substrat = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Substrat", "tblSubstrat", "Substrat='" & value.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0))
                End Select

                If newID_Substrat > 0 Then
                    ID_Substrat = newID_Substrat
                End If
            End If
        End Set
    End Property


    Public Property Ortsbezeichnung As String
        Get
            ' The backing field must not be Nothing, because the getter trims it and the setter
            ' compares against that result.
            Return _Ortsbezeichnung.Trim
        End Get
        Set(ByVal value As String)
            ' Location fields can only be edited while the record has no linked place (_GUID_Ort
            ' empty) or Flag_Basisort is set. Otherwise the assignment is ignored.
            If _GUID_Ort.Trim = "" Or Flag_Basisort Then
                ' Cuts to 255 characters after trimming, before the change check. A 300-character
                ' entry is stored and logged as its first 255 trimmed characters.
                If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)

                If Not Ortsbezeichnung.Trim = value.Trim Then
                    _HasChanges = True
                    ' The log receives the old value from the getter and the new value before the
                    ' final Trim.
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Ortsbezeichnung", Ortsbezeichnung, value)
                    _Ortsbezeichnung = value.Trim
                End If
            End If
        End Set
    End Property
    Public Property Zentrale As String
        Get
            Return _Zentrale.Trim
        End Get
        Set(ByVal value As String)
            ' Zentrale is cut to five characters and has no location guard. " ABCDEFG " becomes
            ' "ABCDE".
            Dim Z As String = value.Trim
            If Z.Trim.Length > 5 Then Z = Z.Trim.Substring(0, 5)

            If Not Zentrale.Trim = Z.Trim Then
                _HasChanges = True
                ' The log records value as it was passed in, before trimming and the
                ' five-character cut. The field itself stores the cut text.
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Zentrale", Zentrale, value)
                _Zentrale = Z.Trim
            End If
        End Set
    End Property
    Public Property Region As String
        Get
            ' Returned untrimmed, while the setter compares and stores trimmed text.
            Return _Region
        End Get
        Set(ByVal value As String)
            If _GUID_Ort.Trim = "" Or Flag_Basisort Then
                ' The placeholder "- keine Auswahl -" is matched case-insensitively and treated as
                ' an empty region.
                If value.Trim.ToLower = "- keine Auswahl -".ToLower Then value = ""
                If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
                If Not Region.Trim = value.Trim Then
                    ' Besides _HasChanges, a region change also sets _HasChangesUserRefData.
                    _HasChanges = True
                    _HasChangesUserRefData = True
                    ' Region changes are logged whether or not IsLogForDaten is on.
                    _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Region", Region, value)
                    _Region = value.Trim
                End If
            End If
        End Set
    End Property
    Public Property Hoehe As Integer?
        Get
            Return _Hoehe
        End Get
        Set(ByVal value As Integer?)
            If _GUID_Ort.Trim = "" Or Flag_Basisort Then
                ' Is_Equal compares the two nullable values, so a change from Nothing to a number,
                ' or the reverse, also counts.
                If Not Is_Equal(Hoehe, value) Then
                    _HasChanges = True
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Hoehe", NullableToString(Hoehe), NullableToString(value))
                    _Hoehe = value
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property MTB As Integer?
        Get
            ' Raster values are computed lazily: UpdateRasterValues runs whenever
            ' _IsRasterValuesCalc is False, then the cached field is returned. MTB, MTBQ and both
            ' LAEA codes share this path.
            If Not _IsRasterValuesCalc Then Call UpdateRasterValues()
            Return _MTB
        End Get
    End Property
    Public ReadOnly Property LAEA1CellCode() As Integer?
        Get
            If Not _IsRasterValuesCalc Then Call UpdateRasterValues()
            Return _LAEA1CellCode
        End Get
    End Property
    Public ReadOnly Property LAEACellCode() As Integer?
        Get
            If Not _IsRasterValuesCalc Then Call UpdateRasterValues()
            Return _LAEACellCode
        End Get
    End Property
    Public ReadOnly Property LAEA1CellName() As String
        Get
            Dim I As Integer? = LAEA1CellCode
            If Not I.HasValue Then Return ""
            ' Only a 9-digit code is passed on. For example, 123456789 is converted to a name,
            ' while an 8-digit code yields "".
            If Not I.Value.ToString.Length = 9 Then Return ""

            ' The name comes from GetLAEA1CellName.
            Return _App.NetObjects.GISFunctions.GetLAEA1CellName(I.Value)
        End Get
    End Property
    Public ReadOnly Property LAEACellName() As String
        Get
            Dim I As Integer? = LAEACellCode
            If Not I.HasValue Then Return ""
            ' Requires exactly 8 digits, in contrast to the 9 needed by LAEA1CellName. A shorter
            ' or longer code yields "".
            If Not I.Value.ToString.Length = 8 Then Return ""

            ' The name comes from GetLAEA10CellName.
            Return _App.NetObjects.GISFunctions.GetLAEA10CellName(I.Value)
        End Get
    End Property

    Public ReadOnly Property MTBQ_Text As String
        Get
            ' Goes through the MTBQ property, so the raster values are computed first if needed.
            Dim MTBQ As Integer? = Me.MTBQ

            ' Quadrants 1 to 4 map to NW, NO, SW and SO. A Nothing quadrant makes each comparison
            ' Nothing, which If treats as False, so it falls through to "". So does any other
            ' number.
            If MTBQ = 1 Then Return "NW"
            If MTBQ = 2 Then Return "NO"
            If MTBQ = 3 Then Return "SW"
            If MTBQ = 4 Then Return "SO"

            Return ""
        End Get
    End Property
    Public ReadOnly Property MTBQ As Integer?
        Get
            If Not _IsRasterValuesCalc Then Call UpdateRasterValues()
            Return _MTBQ
        End Get
    End Property
    Public Property Datum_GeprueftAm As DateTime?
        Get
            Return _Datum_GeprueftAm
        End Get
        Set(ByVal value As DateTime?)
            ' Three cases follow: clearing an existing date, setting a date where none was, or
            ' replacing a date.
            If Not value.HasValue Then
                If _Datum_GeprueftAm.HasValue = True Then
                    _HasChanges = True
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum_GeprueftAm", NullableToString(Datum_GeprueftAm, True), NullableToString(value, True))
                    _Datum_GeprueftAm = Nothing
                End If
            Else
                If _Datum_GeprueftAm.HasValue = False Then
                    _HasChanges = True
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum_GeprueftAm", NullableToString(Datum_GeprueftAm, True), NullableToString(value, True))
                    _Datum_GeprueftAm = value
                Else
                    ' Dates are compared as text to the second, so values that differ only in
                    ' milliseconds count as equal. The stored value is then kept, fractions
                    ' included.
                    If Not _Datum_GeprueftAm.Value.ToString("dd.MM.yyyy HH:mm:ss") = value.Value.ToString("dd.MM.yyyy HH:mm:ss") Then
                        _HasChanges = True
                        If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum_GeprueftAm", NullableToString(Datum_GeprueftAm, True), NullableToString(value, True))
                        _Datum_GeprueftAm = value
                    End If
                End If
            End If

            ' Runs after any assignment. A date before the year 1753 is cleared again, with a
            ' second log entry. Setting 01.01.1500 on an empty field logs empty to 1500, then 1500
            ' to empty.
            If _Datum_GeprueftAm.HasValue Then
                If _Datum_GeprueftAm.Value.Year < 1753 Then
                    _HasChanges = True
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum_GeprueftAm", NullableToString(Datum_GeprueftAm, True), NullableToString(CType(Nothing, DateTime?), True))
                    _Datum_GeprueftAm = Nothing
                End If
            End If
        End Set
    End Property
    Public Property Datum As DateTime?
        Get
            Return _Datum
        End Get
        Set(ByVal value As DateTime?)
            ' Clearing Datum leaves Monat and Jahr untouched, so a known month and year survive
            ' without a full date.
            If Not value.HasValue Then
                If _Datum.HasValue = True Then
                    _HasChanges = True
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum", NullableToString(Datum, True), NullableToString(value, True))
                    _Datum = Nothing
                End If
            Else
                If _Datum.HasValue = False Then
                    _HasChanges = True
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum", NullableToString(Datum, True), NullableToString(value, True))
                    _Datum = value
                    ' A newly set date also overwrites Monat and Jahr directly, without their
                    ' setters or logs. 15.03.2020 gives Monat 3 and Jahr 2020.
                    If _Datum.HasValue Then
                        _Monat = Month(_Datum.Value)
                        _Jahr = Year(_Datum.Value)
                    End If
                Else
                    ' Compared to the second, as in Datum_GeprueftAm, so a change in milliseconds
                    ' alone is ignored.
                    If Not _Datum.Value.ToString("dd.MM.yyyy HH:mm:ss") = value.Value.ToString("dd.MM.yyyy HH:mm:ss") Then
                        _HasChanges = True
                        If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum", NullableToString(Datum, True), NullableToString(value, True))
                        _Datum = value
                        If _Datum.HasValue Then
                            _Monat = Month(_Datum.Value)
                            _Jahr = Year(_Datum.Value)
                        End If
                    End If
                End If
            End If

            ' Dates before 1753 are cleared after assignment, but Monat and Jahr were already
            ' taken from them. Setting 15.03.1700 leaves Monat 3, Jahr 1700 and Datum Nothing.
            If _Datum.HasValue Then
                If _Datum.Value.Year < 1753 Then
                    _HasChanges = True
                    If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Datum", NullableToString(Datum, True), NullableToString(CType(Nothing, DateTime?), True))
                    _Datum = Nothing
                End If
            End If

        End Set
    End Property
    Public Property Monat As Integer?
        Get
            Return _Monat
        End Get
        Set(ByVal value As Integer?)
            ' Values outside 1 to 12 are ignored without a change or a log. Nothing is accepted
            ' and clears the month.
            If value.HasValue Then
                If value.Value < 1 OrElse value.Value > 12 Then Exit Property
            End If
            If Not Is_Equal(Monat, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Monat", NullableToString(Monat), NullableToString(value))
                _Monat = value
                ' A full date that no longer matches the month is cleared through the Datum
                ' property, which logs it. Jahr stays as it is. For example, Datum 15.03.2020 with
                ' Monat set to 4 leaves Monat 4, Jahr 2020 and no date.
                If _Datum.HasValue Then
                    If Not (_Datum.Value.Month = _Monat) Then Datum = Nothing
                End If
            End If
        End Set
    End Property
    Public Property Jahr As Integer?
        Get
            Return _Jahr
        End Get
        Set(ByVal value As Integer?)
            ' Zero and negative years are ignored. Nothing is accepted.
            If value.HasValue Then
                If Not value.Value > 0 Then Exit Property
            End If
            If Not Is_Equal(Jahr, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Jahr", NullableToString(Jahr), NullableToString(value))
                _Jahr = value
                ' If the stored date falls in another year, it is cleared through Datum. Monat
                ' keeps its value, so 15.03.2020 with Jahr 2021 becomes Monat 3, Jahr 2021 and no
                ' date.
                If _Datum.HasValue Then
                    If Not (_Datum.Value.Year = _Jahr) Then Datum = Nothing
                End If
            End If
        End Set
    End Property
    Public Property Geprueft_Info As String
        Get
            Return _Geprueft_Info.Trim
        End Get
        Set(ByVal value As String)
            ' Free text is limited to 255 characters after trimming, with no location guard.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)
            If Not Geprueft_Info.Trim = value.Trim Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Geprueft_Info", Geprueft_Info, value)
                _Geprueft_Info = value.Trim
            End If
        End Set
    End Property

    Public Property AnzahlDetails As String
        Get
            ' Returns the field untrimmed, while the setter stores trimmed text. A non-empty
            ' backing value is needed, since the setter trims the getter's result.
            Return _AnzahlDetails
        End Get
        Set(ByVal value As String)
            ' The same 255-character cut and trimmed comparison as Geprueft_Info.
            If value.Trim.Length > 255 Then value = value.Trim.Substring(0, 255)

            If Not AnzahlDetails.Trim = value.Trim Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlDetails", AnzahlDetails, value)
                _AnzahlDetails = value.Trim
            End If
        End Set
    End Property
    Public Property AnzahlMaennlich() As Integer?
        Get
            Return _AnzahlMaennl
        End Get
        Set(ByVal value As Integer?)
            ' Counts have no range check: negative numbers and Nothing are stored as given. Only a
            ' difference found by Is_Equal marks the record changed.
            If Not Is_Equal(AnzahlMaennlich, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlMaennlich", NullableToString(AnzahlMaennlich), NullableToString(value))
                _AnzahlMaennl = value
            End If
        End Set
    End Property
    Public Property AnzahlWeiblich() As Integer?
        Get
            Return _AnzahlWeibl
        End Get
        Set(ByVal value As Integer?)
            ' Same change detection and optional log as the other count properties.
            If Not Is_Equal(AnzahlWeiblich, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlWeiblich", NullableToString(AnzahlWeiblich), NullableToString(value))
                _AnzahlWeibl = value
            End If
        End Set
    End Property
    Public Property AnzahlJuvenil() As Integer?
        Get
            Return _AnzahlJuvenil
        End Get
        Set(ByVal value As Integer?)
            ' Same change detection and optional log as the other count properties.
            If Not Is_Equal(AnzahlJuvenil, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlJuvenil", NullableToString(AnzahlJuvenil), NullableToString(value))
                _AnzahlJuvenil = value
            End If
        End Set
    End Property
    Public Property AnzahlAdult() As Integer?
        Get
            Return _AnzahlAdult
        End Get
        Set(ByVal value As Integer?)
            ' Same change detection and optional log as the other count properties.
            If Not Is_Equal(AnzahlAdult, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlAdult", NullableToString(AnzahlAdult), NullableToString(value))
                _AnzahlAdult = value
            End If
        End Set
    End Property
    Public Property AnzahlNichtBluehend() As Integer?
        Get
            Return _AnzahlNichtBluehend
        End Get
        Set(ByVal value As Integer?)
            ' Same change detection and optional log as the other count properties.
            If Not Is_Equal(AnzahlNichtBluehend, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlNichtBluehend", NullableToString(AnzahlNichtBluehend), NullableToString(value))
                _AnzahlNichtBluehend = value
            End If
        End Set
    End Property
    Public Property AnzahlBluehend() As Integer?
        Get
            Return _AnzahlBluehend
        End Get
        Set(ByVal value As Integer?)
            ' Same change detection and optional log as the other count properties.
            If Not Is_Equal(AnzahlBluehend, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlBluehend", NullableToString(AnzahlBluehend), NullableToString(value))
                _AnzahlBluehend = value
            End If
        End Set
    End Property
    Public Property Vector_Grad() As Integer?
        Get
            Return _Vector_Grad
        End Get
        Set(ByVal value As Integer?)
            ' The setter does not limit the value to any range. Any integer or Nothing is stored
            ' if it differs.
            If Not Is_Equal(Vector_Grad, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Vector_Grad", NullableToString(Vector_Grad), NullableToString(value))
                _Vector_Grad = value
            End If
        End Set
    End Property
    Public Property Vector_Meter() As Integer?
        Get
            Return _Vector_Meter
        End Get
        Set(ByVal value As Integer?)
            ' The value is stored as given, with no bounds check, whenever Is_Equal reports a
            ' difference.
            If Not Is_Equal(Vector_Meter, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "Vector_Meter", NullableToString(Vector_Meter), NullableToString(value))
                _Vector_Meter = value
            End If
        End Set
    End Property
    Public Property AnzahlMax() As Integer?
        Get
            Return _Anzahl_Max
        End Get
        Set(ByVal value As Integer?)
            ' The public name AnzahlMax is backed by _Anzahl_Max. The log entry uses the public
            ' name.
            If Not Is_Equal(AnzahlMax, value) Then
                _HasChanges = True
                If _App.Optionen.Options.IsLogForDaten Then _App.NetObjects.DatenLog.AddLog(_GUID_Daten, Global.NORNERIO.MultiBaseCS.BaseClasses.clsDatenLog.eLogTable.tblDaten, "AnzahlMax", NullableToString(AnzahlMax), NullableToString(value))
                _Anzahl_Max = value
            End If
        End Set
    End Property


End Class
