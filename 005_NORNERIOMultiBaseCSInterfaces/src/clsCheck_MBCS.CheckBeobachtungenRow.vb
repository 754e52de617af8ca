' Validates one observation row from tblDaten and adds a clsCheck_MBCS_Item to the shared _Errors
' list for each problem found. A failed check does not end the method: it goes on to the next
' section. It first resolves the species ID into the category, the negative-evidence and
' not-mapped flags and the add-in module ID, and later reference-list and required-field sections
' reuse these values. It then checks taxa status, biometric limits, WGS84 coordinates with their
' distance to the state geometry, the date or month/year, and a run of reference-list and required
' fields, each gated by a Check_* switch or an APPLICATION.Optionen.RequiredFields option. Finally
' it runs the user checks whose Modus is Beobachtungen and passes the row to
' Do_CheckBeobachtungen_AddToCheckData.
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports System.Linq
Imports Components = NORNERIO.Standard.Components

Partial Public Class clsCheck_MBCS


#Region "Do_CheckBeobachtung_Row"
    ''' <summary>
    ''' The sections depend on one another through locals set early on: lID_Art, lID_Kategorie,
    ''' lID_Add_In, the two species flags and the parsed coordinates. Moving a section ahead of the
    ''' one that sets its inputs would make it work with zero or default values.
    ''' </summary>
    Private Sub Do_CheckBeobachtungen_Row(oRow As DataRow)

        'Ausgabe der Fehlermeldung für jede fehlerhaften Datensatz:
        '-------------------------------------------------------

        Dim sValue As String
        ' Scratch integer, reused first for the numeric add-in type and then for the category
        ' stated in the row.
        Dim lValue As Integer

        ' Stays 0 when ID_Art is missing, non-numeric or unknown. The ID_Kategorie comparison and
        ' every IsValidValue call then receive 0.
        Dim lID_Kategorie As Integer = 0
        Dim lID_Art As Integer = 0
        ' Stays 0 when ID_AddIn is not numeric. Otherwise it holds the module ID from
        ' Get_ID_Modul, and every reference-list validation below receives it.
        Dim lID_Add_In As Integer = 0
        ' Keep 0 when the column is not numeric. They keep the parsed value even when that value
        ' fails its range check, and are passed unchanged to the user checks at the end.
        Dim dX_WGS84 As Double = 0
        Dim dY_WGS84 As Double = 0
        ' Set only when both axes pass their range checks. While it is Nothing, the
        ' distance-to-state check is skipped.
        Dim oCoord As NetTopologySuite.Geometries.Coordinate = Nothing

        ' Trimmed raw GUID. Only the GUID error itself uses this form as its key.
        Dim sGUID_Daten As String
        ' Standardised spelling of the GUID. It is the KeyValue of every error added after the
        ' GUID check and is handed to the user checks and to the check-data update.
        Dim sGUID_Daten_Std As String
        ' Holds one biometric measurement at a time. It is Nothing when the database value is
        ' null, and then that measurement is not compared.
        Dim dz As Nullable(Of Double)
        ' Reset to False before each field section and set to True only when the field holds an
        ' accepted value. The required-field test after each section reads it.
        Dim bOK As Boolean
        ' Both axis flags must be True before a coordinate is built or the coordinate requirement
        ' counts as met.
        Dim bKoordOK As Boolean
        Dim bKoordYOK As Boolean
        ' Tells whether Datum held a usable date. Monat and Jahr are examined only while it is
        ' False.
        Dim bDatumOK As Boolean
        Dim sFieldName As String

        ' Per-species biometric limits, fetched only when biometric checks are on and the species
        ' is known.
        Dim oArt As clsArtDataBiometric

        ' Filled by IsValidValue through its last argument. When it comes back empty, each section
        ' uses its own default message.
        Dim sErrorMsg As String = ""
        ' Set from the species. While either flag is True, the Verhalten, Nachweistyp,
        ' Reproduktion, Einheit, Anzahl, Qualitaet and GenauigkeitAnzahl requirements are not
        ' enforced.
        Dim bNegativNachweis As Boolean = False
        Dim bNichtKartiert As Boolean = False

        'Pflichtfelder:
        Dim lRequiredErrors As New List(Of String)
        '-------------

        sGUID_Daten = Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Daten"), "").ToString.Trim

        ' An invalid GUID is reported, but the row is still checked in full. This error alone is
        ' keyed on the raw value; every later error uses the standardised form.
        If Components.clsGlobalFunctions.IsGUID(sGUID_Daten) = False Then
            _Errors.Add(New clsCheck_MBCS_Item With {
            .ErrorMsg = "Keine gültige Angabe für GUID_Daten vorhanden.",
            .TableName = "tblDaten",
            .ErrorFieldName = "GUID_Daten",
            .ErrorFieldValue = sGUID_Daten,
            .KeyFieldName = "GUID_Daten",
            .KeyValue = sGUID_Daten,
            .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

        End If

        'Std-Schreibweise:
        'GUID_Daten:
        sGUID_Daten_Std = Components.clsGlobalFunctions.FormatGUID_Std(sGUID_Daten)


        'ID_Art:
        sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), "").ToString.Trim
        ' A null ID_Art becomes "" and fails IsNumber. That adds one RequiredFields error and
        ' leaves lID_Art at 0, so all species-based logic below sees an unknown species.
        If clsGlobalFunctions.IsNumber(sValue) = False Then
            _Errors.Add(New clsCheck_MBCS_Item With {
                .ErrorMsg = "Keine gültige Angabe für ID_Art vorhanden.",
                .TableName = "tblDaten",
                .ErrorFieldName = "ID_Art",
                .ErrorFieldValue = sValue,
                .KeyFieldName = "GUID_Daten",
                .KeyValue = sGUID_Daten_Std,
                .Type = clsEnums.eCheckMBCSItemType.RequiredFields})
        Else
            ' A numeric string such as "1234" becomes 1234 and is then looked up in the species
            ' data.
            lID_Art = CInt(sValue)

            'Art aus ArtenDB abfragen:
            'ArtDB:
            If APPLICATION.NetObjects.ArtData.ArtData(lID_Art).ID_Art = 0 Then
                ' A numeric ID whose ArtData entry reports ID_Art 0 is treated as an unknown
                ' species and gets the same message as a non-numeric value.
                _Errors.Add(New clsCheck_MBCS_Item With {
                    .ErrorMsg = "Keine gültige Angabe für ID_Art vorhanden.",
                    .TableName = "tblDaten",
                    .ErrorFieldName = "ID_Art",
                    .ErrorFieldValue = sValue,
                    .KeyFieldName = "GUID_Daten",
                    .KeyValue = sGUID_Daten_Std,
                    .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                ' Reset to 0 so that the taxa-status and biometric sections, which both require
                ' lID_Art > 0, skip an unknown species.
                lID_Art = 0

            Else
                ' The category comes from the species data, not from the row. The row's own
                ' ID_Kategorie is compared against this value further down.
                lID_Kategorie = APPLICATION.NetObjects.ArtData.ArtData(lID_Art).ID_Kategorie
                ' Both flags are filled only for a known species. For an unknown species they stay
                ' False, and every required field is then enforced.
                bNegativNachweis = APPLICATION.NetObjects.Functions.IsNegativNachweis(lID_Art)
                bNichtKartiert = APPLICATION.NetObjects.Functions.IsNichtKartiert(lID_Art)

            End If

        End If


        'ID_Addin:
        sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_AddIn"), "0").ToString.Trim
        ' A null ID_AddIn becomes "0", which is numeric, so the module lookup still runs with
        ' add-in type 0. A non-numeric value skips the lookup and leaves lID_Add_In at 0.
        If clsGlobalFunctions.IsNumber(sValue) Then

            lValue = CInt(sValue)
            ' The integer is cast to eAddInType and mapped to a module ID. This module ID narrows
            ' which reference-list values IsValidValue accepts.
            lID_Add_In = APPLICATION.NetObjects.Functions.Get_ID_Modul(CType(lValue, clsEnums.eAddInType))

        End If


        '--------------------
        If Check_InvalidOrSynonymSpecies Then
            ' Only runs when species checks are switched on and the species resolved above.
            If lID_Art > 0 Then
                ' Only the invalid and synonym statuses produce an entry, and any other status
                ' adds nothing. The error value is the species display text rather than its ID.
                Select Case APPLICATION.NetObjects.ArtData.ArtData(lID_Art).ID_TaxaStatus
                    Case clsEnums.eTaxaStatus.TaxaUngueltig
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = "Es wurde ein ungültiges Taxa verwendet.",
                            .TableName = "tblDaten",
                            .ErrorFieldName = "Art",
                            .ErrorFieldValue = APPLICATION.NetObjects.ArtData.ArtData(lID_Art).DisplayText,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.SynonymOrInvalidSpecies})

                    ' A synonym is reported under the SynonymOrInvalidSpecies type, so the related
                    ' required-field logic is not affected.
                    Case clsEnums.eTaxaStatus.TaxaSynonym
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = "Es wurde ein Synonym verwendet.",
                            .TableName = "tblDaten",
                            .ErrorFieldName = "Art",
                            .ErrorFieldValue = APPLICATION.NetObjects.ArtData.ArtData(lID_Art).DisplayText,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.SynonymOrInvalidSpecies})


                End Select

            End If
        End If



        '--------------------
        'ID_Kategorie:
        sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Kategorie"), "").ToString.Trim
        ' A missing or non-numeric ID_Kategorie is a RequiredFields error and skips the comparison
        ' with the species category.
        If clsGlobalFunctions.IsNumber(sValue) = False Then
            _Errors.Add(New clsCheck_MBCS_Item With {
                .ErrorMsg = "Keine gültige Angabe für ID_Kategorie vorhanden.",
                .TableName = "tblDaten",
                .ErrorFieldName = "ID_Kategorie",
                .ErrorFieldValue = sValue,
                .KeyFieldName = "GUID_Daten",
                .KeyValue = sGUID_Daten_Std,
                .Type = clsEnums.eCheckMBCSItemType.RequiredFields})
        Else
            lValue = CInt(sValue)

            ' Example: the species has category 3. A row value of "3" passes and "5" is reported.
            ' When the species is unknown, lID_Kategorie is 0, so any numeric value other than "0"
            ' is reported as well.
            If lValue <> lID_Kategorie Then
                _Errors.Add(New clsCheck_MBCS_Item With {
                    .ErrorMsg = "Keine gültige Angabe für ID_Kategorie vorhanden.",
                    .TableName = "tblDaten",
                    .ErrorFieldName = "ID_Kategorie",
                    .ErrorFieldValue = sValue,
                    .KeyFieldName = "GUID_Daten",
                    .KeyValue = sGUID_Daten_Std,
                    .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

            End If
        End If


        ' The biometric checks need the species ID, so they only run when the switch is on and
        ' lID_Art is still positive.
        If Check_InvalidBiometricData Then
            'ID_Art:
            If lID_Art > 0 Then
                ' Supplies the Min/Max limits for mass, wing length and feather length of this
                ' species.
                oArt = APPLICATION.NetObjects.ArtData.ArtDataBiometric(lID_Art)

                'Masse:
                dz = Components.clsGlobalFunctions.DBValueToNullableDouble(oRow.Item("Masse"))
                ' A null Masse yields no value, so neither bound is tested and nothing is
                ' reported.
                If dz.HasValue Then
                    ' A bound of 0 or less switches that side of the test off, and a measured
                    ' value of 0 or less is never compared. Example: Masse_Min 20 and Masse 18.5
                    ' give an entry with value "18.5 g".
                    If oArt.Masse_Min > 0 And dz.Value > 0 Then
                        If dz.Value < oArt.Masse_Min Then
                            'Info über die Biometrischen Daten:
                            _Errors.Add(New clsCheck_MBCS_Item With {
                                .ErrorMsg = "Das angegebene Gewicht liegt unterhalb des Minimalwertes (" & oArt.Masse_Min & " g).",
                                .TableName = "tblDaten",
                                .ErrorFieldName = "Masse",
                                .ErrorFieldValue = dz.Value.ToString("0.0") & " g",
                                .KeyFieldName = "GUID_Daten",
                                .KeyValue = sGUID_Daten_Std,
                                .Type = clsEnums.eCheckMBCSItemType.InvalidBiometricData})
                        End If
                    End If

                    ' The maximum is tested on its own, independent of the minimum. Example:
                    ' Masse_Max 30 and Masse 31 report "31.0 g" above the maximum.
                    If oArt.Masse_Max > 0 And dz.Value > 0 Then
                        If dz.Value > oArt.Masse_Max Then
                            'Info über die Biometrischen Daten:
                            _Errors.Add(New clsCheck_MBCS_Item With {
                                .ErrorMsg = "Das angegebene Gewicht liegt oberhalb des Maximalwertes (" & oArt.Masse_Max & " g).",
                                .TableName = "tblDaten",
                                .ErrorFieldName = "Masse",
                                .ErrorFieldValue = dz.Value.ToString("0.0") & " g",
                                .KeyFieldName = "GUID_Daten",
                                .KeyValue = sGUID_Daten_Std,
                                .Type = clsEnums.eCheckMBCSItemType.InvalidBiometricData})
                        End If
                    End If

                End If


                'tblDatenZusatz:
                Dim rows() As DataRow
                ' Reads the additional-data rows through the DataSet relation.
                ' DataRow.GetChildRows throws when a relation with this name does not exist.
                rows = oRow.GetChildRows("Relation_tblDaten_tblDatenZusatz")
                ' Wing and feather lengths are checked only when exactly one additional-data row
                ' exists. With none or with several, both checks are skipped.
                If rows.Length = 1 Then

                    'LenFluegel:
                    dz = Components.clsGlobalFunctions.DBValueToNullableDouble(rows(0).Item("LenFluegel"))
                    ' Same pattern as mass, but the error is reported against tblDatenZusatz and
                    ' in millimetres.
                    If dz.HasValue Then
                        ' Example: Fluegellaenge_Min 60 and LenFluegel 55 give "55.0 mm" below the
                        ' minimum. With a minimum of 0 the lower test never runs.
                        If oArt.Fluegellaenge_Min > 0 And dz.Value > 0 Then
                            If dz.Value < oArt.Fluegellaenge_Min Then
                                'Info über die Biometrischen Daten:
                                _Errors.Add(New clsCheck_MBCS_Item With {
                                    .ErrorMsg = "Die angegebene Flügellänge liegt unterhalb des Minimalwertes (" & oArt.Fluegellaenge_Min & " mm).",
                                    .TableName = "tblDatenZusatz",
                                    .ErrorFieldName = "LenFluegel",
                                    .ErrorFieldValue = dz.Value.ToString("0.0") & " mm",
                                    .KeyFieldName = "GUID_Daten",
                                    .KeyValue = sGUID_Daten_Std,
                                    .Type = clsEnums.eCheckMBCSItemType.InvalidBiometricData})
                            End If
                        End If

                        ' Upper wing-length bound. It is skipped when the limit or the measured
                        ' value is 0 or less.
                        If oArt.Fluegellaenge_Max > 0 And dz.Value > 0 Then
                            If dz.Value > oArt.Fluegellaenge_Max Then
                                'Info über die Biometrischen Daten:
                                _Errors.Add(New clsCheck_MBCS_Item With {
                                    .ErrorMsg = "Die angegebene Flügellänge liegt oberhalb des Maximalwertes (" & oArt.Fluegellaenge_Max & " mm).",
                                    .TableName = "tblDatenZusatz",
                                    .ErrorFieldName = "LenFluegel",
                                    .ErrorFieldValue = dz.Value.ToString("0.0") & " mm",
                                    .KeyFieldName = "GUID_Daten",
                                    .KeyValue = sGUID_Daten_Std,
                                    .Type = clsEnums.eCheckMBCSItemType.InvalidBiometricData})
                            End If
                        End If

                    End If

                    '-----------------------------
                    'LenTeilfeder:
                    dz = Components.clsGlobalFunctions.DBValueToNullableDouble(rows(0).Item("LenTeilfeder"))
                    ' dz is overwritten here, so the wing-length value is no longer available
                    ' after this line.
                    If dz.HasValue Then
                        ' Lower feather-length bound, following the same positive-only rule as the
                        ' other measurements.
                        If oArt.Teilfederlaenge_Min > 0 And dz.Value > 0 Then
                            If dz.Value < oArt.Teilfederlaenge_Min Then
                                'Info über die Biometrischen Daten:
                                _Errors.Add(New clsCheck_MBCS_Item With {
                                    .ErrorMsg = "Die angegebene Teilfederlänge liegt unterhalb des Minimalwertes (" & oArt.Teilfederlaenge_Min & " mm).",
                                    .TableName = "tblDatenZusatz",
                                    .ErrorFieldName = "LenTeilfeder",
                                    .ErrorFieldValue = dz.Value.ToString("0.0") & " mm",
                                    .KeyFieldName = "GUID_Daten",
                                    .KeyValue = sGUID_Daten_Std,
                                    .Type = clsEnums.eCheckMBCSItemType.InvalidBiometricData})
                            End If
                        End If

                        ' Upper feather-length bound. Example: Teilfederlaenge_Max 80 and
                        ' LenTeilfeder 82 give "82.0 mm" above the maximum.
                        If oArt.Teilfederlaenge_Max > 0 And dz.Value > 0 Then
                            If dz.Value > oArt.Teilfederlaenge_Max Then
                                'Info über die Biometrischen Daten:
                                _Errors.Add(New clsCheck_MBCS_Item With {
                                    .ErrorMsg = "Die angegebene Teilfederlänge liegt oberhalb des Maximalwertes (" & oArt.Teilfederlaenge_Max & " mm).",
                                    .TableName = "tblDatenZusatz",
                                    .ErrorFieldName = "LenTeilfeder",
                                    .ErrorFieldValue = dz.Value.ToString("0.0") & " mm",
                                    .KeyFieldName = "GUID_Daten",
                                    .KeyValue = sGUID_Daten_Std,
                                    .Type = clsEnums.eCheckMBCSItemType.InvalidBiometricData})
                            End If
                        End If

                    End If

                End If

            End If
        End If

        '------------------
        'Plichtfelder:
        '------------

        For Each sFieldName In lRequiredErrors

            ' Each listed name is read from the row by column name and trimmed before the
            ' emptiness test.
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item(sFieldName), "").ToString.Trim

            ' Any value that trims to nothing, including a DBNull turned into "" by NZ, counts as
            ' missing for that field.
            If sValue.Trim = "" Then
                _Errors.Add(New clsCheck_MBCS_Item With {
                .ErrorMsg = "Keine Angabe für " & sFieldName & " vorhanden.",
                .TableName = "tblDaten",
                .ErrorFieldName = sFieldName,
                .ErrorFieldValue = sValue,
                .KeyFieldName = "GUID_Daten",
                .KeyValue = sGUID_Daten_Std,
                .Type = clsEnums.eCheckMBCSItemType.RequiredFields})


            End If

        Next

        '------------------------------
        'Koordinaten prüfen
        '------------------------------

        bKoordOK = False
        'X_WGS84:
        sValue = Components.clsGlobalFunctions.NZ(oRow.Item("xWGS84"), "").ToString.Trim
        ' A null or non-numeric xWGS84 adds no error here and only leaves bKoordOK False. The
        ' absence is reported only by the coordinate requirement below.
        If clsGlobalFunctions.IsNumber(sValue) = True Then

            ' Converted through CDbl_DE. The parsed value stays in dX_WGS84 even if the range
            ' check rejects it.
            dX_WGS84 = clsGlobalFunctions.CDbl_DE(sValue)

            ' Longitude must lie within -180..180, bounds included. Example: "181" is reported,
            ' and "-180" passes.
            If dX_WGS84 < -180 Or dX_WGS84 > 180 Then
                _Errors.Add(New clsCheck_MBCS_Item With {
                    .ErrorMsg = "Keine gültige Angabe für xWGS84 vorhanden.",
                    .TableName = "tblDaten",
                    .ErrorFieldName = "xWGS84",
                    .ErrorFieldValue = sValue,
                    .KeyFieldName = "GUID_Daten",
                    .KeyValue = sGUID_Daten_Std,
                    .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

            Else
                ' Marks only the x-axis as usable. A coordinate is built only together with a
                ' valid y-axis.
                bKoordOK = True

            End If
        End If


        'Y_WGS84:
        bKoordYOK = False
        ' Read the same way as xWGS84. A missing value again produces no error of its own here.
        sValue = Components.clsGlobalFunctions.NZ(oRow.Item("yWGS84"), "").ToString.Trim
        If clsGlobalFunctions.IsNumber(sValue) = True Then
            ' Kept in dY_WGS84 even when out of range, so the user checks receive the rejected
            ' value.
            dY_WGS84 = clsGlobalFunctions.CDbl_DE(sValue)
            ' yWGS84 is a latitude and must lie within -90..90.
            If dY_WGS84 < -90 Or dY_WGS84 > 90 Then
                ' Out-of-range latitude is reported with the raw string as the error value.
                _Errors.Add(New clsCheck_MBCS_Item With {
                    .ErrorMsg = "Keine gültige Angabe für yWGS84 vorhanden.",
                    .TableName = "tblDaten",
                    .ErrorFieldName = "yWGS84",
                    .ErrorFieldValue = sValue,
                    .KeyFieldName = "GUID_Daten",
                    .KeyValue = sGUID_Daten_Std,
                    .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

            Else
                ' Set only for a numeric value inside the latitude range.
                bKoordYOK = True

            End If
        End If


        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The coordinate requirement fails when either axis is missing, non-numeric or out of
            ' range. So an out-of-range value yields both a range error and this requirement
            ' error.
            If APPLICATION.Optionen.RequiredFields.Koordinaten Then
                ' The error value joins both raw strings with "; ", so an empty side shows up as
                ' an empty part.
                If bKoordOK = False Or bKoordYOK = False Then
                    _Errors.Add(New clsCheck_MBCS_Item With {
                        .ErrorMsg = "Pflichtfeldangabe fehlt (Koordinate)",
                        .TableName = "tblDaten",
                        .ErrorFieldName = "Koordinate",
                        .ErrorFieldValue = Components.clsGlobalFunctions.NZ(oRow.Item("xWGS84"), "").ToString.Trim & "; " & Components.clsGlobalFunctions.NZ(oRow.Item("yWGS84"), "").ToString.Trim,
                        .KeyFieldName = "GUID_Daten",
                        .KeyValue = sGUID_Daten_Std,
                        .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If
            End If
        End If

        ' Only a coordinate that passed both range checks is built. Without one, the distance
        ' check below does nothing.
        If bKoordOK = True And bKoordYOK = True Then
            ' NetTopologySuite coordinates take x first, so longitude is X and latitude is Y.
            oCoord = New NetTopologySuite.Geometries.Coordinate(dX_WGS84, dY_WGS84)
        End If

        'Lage im Bundesland prüfen:
        If Check_LocationInBundesland Then

            ' The check needs both a coordinate for this row and a loaded state geometry. If
            ' either is missing, nothing is reported.
            If oCoord IsNot Nothing And _Bundesland_Geom IsNot Nothing Then

                ' The Coordinate passed to ProjectPoint is built from the WGS84 values, and the
                ' distance is measured from this object after the call succeeds.
                oCoord = New NetTopologySuite.Geometries.Coordinate(dX_WGS84, dY_WGS84)

                ' Projects from WGS84 into the state's PROJ4 system. When ProjectPoint returns
                ' False, the distance is not computed and the "nicht berechenbar" entry is added
                ' with "? km".
                If APPLICATION.NetObjects.Projection.ProjectPoint(oCoord, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84, _Bundesland_PROJ4) = True Then

                    ' NetTopologySuite's Geometry.Distance returns 0 for a point inside the
                    ' geometry, so points within the state never exceed a non-negative buffer.
                    Dim dist As Double = _Bundesland_Geom.Distance(APPLICATION.NetObjects.Factory.CreatePoint(oCoord))

                    ' Distance and buffer are compared in the units of the projected system. The
                    ' messages divide both by 1000 and label them km, so they are read as metres.
                    If dist > Check_LocationInBundesland_Puffer Then
                        'Angabe muss im Bulande sein:
                        If dist > 10000 Then
                            ' Above 10000, the message names whichever is larger. Example: buffer
                            ' 15000 and distance 20000 give "größer als 15.0 km"; buffer 5000 and
                            ' distance 12000 give "größer als 10 km", with the value "12.0 km".
                            If Check_LocationInBundesland_Puffer > 10000 Then
                                _Errors.Add(New clsCheck_MBCS_Item With {
                                                        .ErrorMsg = "Abstand zum Bundesland größer als " & (Check_LocationInBundesland_Puffer / 1000).ToString("0.0") & " km",
                                                        .TableName = "tblDaten",
                                                        .ErrorFieldName = "Koordinate",
                                                        .ErrorFieldValue = (dist / 1000).ToString("0.0") & " km",
                                                        .KeyFieldName = "GUID_Daten",
                                                        .KeyValue = sGUID_Daten_Std,
                                                        .Type = clsEnums.eCheckMBCSItemType.PlaceNotInTheState})
                            Else
                                ' This branch is reached only when the buffer is at most 10000
                                ' while the distance exceeds 10000, so the message names the fixed
                                ' 10 km.
                                _Errors.Add(New clsCheck_MBCS_Item With {
                                                        .ErrorMsg = "Abstand zum Bundesland größer als 10 km",
                                                        .TableName = "tblDaten",
                                                        .ErrorFieldName = "Koordinate",
                                                        .ErrorFieldValue = (dist / 1000).ToString("0.0") & " km",
                                                        .KeyFieldName = "GUID_Daten",
                                                        .KeyValue = sGUID_Daten_Std,
                                                        .Type = clsEnums.eCheckMBCSItemType.PlaceNotInTheState})
                            End If
                        Else
                            ' For distances of 10000 or less that still exceed the buffer, the
                            ' buffer is named. Example: buffer 5000 and distance 7000 give "größer
                            ' als 5.0 km" with the value "7.0 km".
                            _Errors.Add(New clsCheck_MBCS_Item With {
                                                    .ErrorMsg = "Abstand zum Bundesland größer als " & (Check_LocationInBundesland_Puffer / 1000).ToString("0.0") & " km",
                                                    .TableName = "tblDaten",
                                                    .ErrorFieldName = "Koordinate",
                                                    .ErrorFieldValue = (dist / 1000).ToString("0.0") & " km",
                                                    .KeyFieldName = "GUID_Daten",
                                                    .KeyValue = sGUID_Daten_Std,
                                                    .Type = clsEnums.eCheckMBCSItemType.PlaceNotInTheState})
                        End If


                    End If

                Else
                    ' A failed projection is also typed PlaceNotInTheState, so filtering by that
                    ' type includes rows whose distance could not be computed.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                                        .ErrorMsg = "Abstand zum Bundesland nicht berechenbar",
                                        .TableName = "tblDaten",
                                        .ErrorFieldName = "Koordinate",
                                        .ErrorFieldValue = "? km",
                                        .KeyFieldName = "GUID_Daten",
                                        .KeyValue = sGUID_Daten_Std,
                                        .Type = clsEnums.eCheckMBCSItemType.PlaceNotInTheState})

                End If

            End If
        End If

        '------------------------------
        'Toleranz:
        '------------------------------
        bOK = False
        ' Cleared so that, when the column does not exist, the requirement error below reports an
        ' empty value.
        sValue = ""

        ' The column is optional in the table. If it is absent, nothing is validated, bOK stays
        ' False, and only the requirement can report it.
        If oRow.Table.Columns.Contains("ID_Toleranz") Then
            'Toleranz:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Toleranz"), "").ToString.Trim

            ' "0" counts as "not set": it skips validation, leaves bOK False, and so triggers only
            ' the requirement error when that requirement is on. An empty string is not "0" and
            ' goes to IsValidValue.
            If sValue.Trim <> "0" Then

                ' Validation depends on category, species and module. A value that is valid for
                ' one species can therefore be rejected for another.
                If Not IsValidValue("ID_Toleranz", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' IsValidValue may leave sErrorMsg empty, and then this per-field default
                        ' is used.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Toleranz vorhanden."
                        End If

                        ' Numeric IDs are replaced by their German text from the Toleranz
                        ' reference data, so the reported value is readable. Non-numeric input is
                        ' reported as entered.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, sValue, clsEnums.eSprache.German)
                        End If

                        ' Rejected values are reported only when reference-list checks are on. bOK
                        ' stays False either way, so the requirement below can add a second entry.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Toleranz",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If

                Else
                    ' Only a value accepted by IsValidValue satisfies the Toleranz requirement.
                    bOK = True

                End If

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The Toleranz requirement has no exemption for negative-evidence or not-mapped
            ' species.
            If APPLICATION.Optionen.RequiredFields.Toleranz Then
                If bOK = False Then
                    ' sValue may already hold looked-up text from the reference-list branch. The
                    ' lookup runs only while the value still passes IsNumber.
                    If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                        sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, sValue, clsEnums.eSprache.German)
                    End If

                    ' The reported value is "" for a missing column and "0" for an unset value, or
                    ' the text form of a rejected ID.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Toleranz)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "ID_Toleranz",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If

            End If
        End If


        '------------------------------
        'Datum prüfen:
        '------------------------------
        bDatumOK = False
        ' Datum is read unconditionally, so a tblDaten table without this column fails at
        ' DataRow.Item.
        sValue = Components.clsGlobalFunctions.NZ(oRow.Item("Datum"), "").ToString.Trim

        ' An empty Datum adds no format error, and bDatumOK stays False so Monat and Jahr are
        ' checked instead.
        If sValue <> "" Then
            ' Strings that IsDate does not accept are reported under RequiredFields with the raw
            ' text.
            If IsDate(sValue) = False Then
                _Errors.Add(New clsCheck_MBCS_Item With {
                    .ErrorMsg = "Keine gültige Angabe für Datum vorhanden.",
                    .TableName = "tblDaten",
                    .ErrorFieldName = "Datum",
                    .ErrorFieldValue = sValue,
                    .KeyFieldName = "GUID_Daten",
                    .KeyValue = sGUID_Daten_Std,
                    .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

            ElseIf CDate(sValue).Year < 1753 Then
                ' A parsable date with a year before 1753 gets the same message as an unparsable
                ' one. Example: "1700-05-01" is rejected and "1753-01-01" passes.
                _Errors.Add(New clsCheck_MBCS_Item With {
                    .ErrorMsg = "Keine gültige Angabe für Datum vorhanden.",
                    .TableName = "tblDaten",
                    .ErrorFieldName = "Datum",
                    .ErrorFieldValue = sValue,
                    .KeyFieldName = "GUID_Daten",
                    .KeyValue = sGUID_Daten_Std,
                    .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

            Else
                ' Only a parsable date in or after 1753 counts, and it also lets the month and
                ' year checks be skipped.
                bDatumOK = True

            End If
        End If


        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The date requirement reports any row without a usable date, including one that was
            ' already reported above as invalid.
            If APPLICATION.Optionen.RequiredFields.Datum Then
                ' For an empty Datum the reported value is "".
                If bDatumOK = False Then
                    _Errors.Add(New clsCheck_MBCS_Item With {
                        .ErrorMsg = "Pflichtfeldangabe fehlt (Datum)",
                        .TableName = "tblDaten",
                        .ErrorFieldName = "Datum",
                        .ErrorFieldValue = sValue,
                        .KeyFieldName = "GUID_Daten",
                        .KeyValue = sGUID_Daten_Std,
                        .Type = clsEnums.eCheckMBCSItemType.RequiredFields})
                End If
            End If
        End If

        ' Monat and Jahr serve as a fallback only when no usable Datum exists. With a valid Datum
        ' they are neither validated nor required.
        If bDatumOK = False Then

            'Monat prüfen:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("Monat"), "").ToString.Trim

            ' An empty Monat is allowed and is not covered by any requirement option here.
            If sValue <> "" Then
                ' A non-numeric month such as "Mai" is reported and the range tests are skipped.
                If clsGlobalFunctions.IsNumber(sValue) = False Then
                    _Errors.Add(New clsCheck_MBCS_Item With {
                        .ErrorMsg = "Keine gültige Angabe für Monat vorhanden.",
                        .TableName = "tblDaten",
                        .ErrorFieldName = "Monat",
                        .ErrorFieldValue = sValue,
                        .KeyFieldName = "GUID_Daten",
                        .KeyValue = sGUID_Daten_Std,
                        .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                ElseIf CInt(sValue) < 0 Then
                    ' Only negative numbers fall below the range, so "0" passes. "0" through "12"
                    ' are accepted.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                        .ErrorMsg = "Keine gültige Angabe für Monat vorhanden.",
                        .TableName = "tblDaten",
                        .ErrorFieldName = "Monat",
                        .ErrorFieldValue = sValue,
                        .KeyFieldName = "GUID_Daten",
                        .KeyValue = sGUID_Daten_Std,
                        .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                ElseIf CInt(sValue) > 12 Then
                    ' Months above 12 are reported. Example: "13" fails and "12" passes.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                        .ErrorMsg = "Keine gültige Angabe für Monat vorhanden.",
                        .TableName = "tblDaten",
                        .ErrorFieldName = "Monat",
                        .ErrorFieldValue = sValue,
                        .KeyFieldName = "GUID_Daten",
                        .KeyValue = sGUID_Daten_Std,
                        .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If
            End If


            'Jahr prüfen:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), "").ToString.Trim

            ' bOK is reused here to mark a numeric year for the Jahr requirement.
            bOK = False
            ' Jahr is tested only for being numeric, with no range. "0" or "9999" both pass.
            If sValue <> "" Then
                If clsGlobalFunctions.IsNumber(sValue) = False Then
                    _Errors.Add(New clsCheck_MBCS_Item With {
                        .ErrorMsg = "Keine gültige Angabe für Jahr vorhanden.",
                        .TableName = "tblDaten",
                        .ErrorFieldName = "Jahr",
                        .ErrorFieldValue = sValue,
                        .KeyFieldName = "GUID_Daten",
                        .KeyValue = sGUID_Daten_Std,
                        .Type = clsEnums.eCheckMBCSItemType.RequiredFields})
                Else
                    ' Any numeric Jahr satisfies the requirement below.
                    bOK = True

                End If
            End If

            'Pflichtfeld:
            If Check_RequiredFields Then
                ' This requirement sits inside the no-valid-date branch, so a usable Datum
                ' satisfies the Jahr requirement by itself.
                If APPLICATION.Optionen.RequiredFields.Jahr Then
                    If bOK = False Then
                        _Errors.Add(New clsCheck_MBCS_Item With {
                             .ErrorMsg = "Pflichtfeldangabe fehlt (Jahr)",
                             .TableName = "tblDaten",
                             .ErrorFieldName = "Jahr",
                             .ErrorFieldValue = sValue,
                             .KeyFieldName = "GUID_Daten",
                             .KeyValue = sGUID_Daten_Std,
                             .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If
                End If
            End If
        End If


        '------------------------------
        'Pflichtfeld:
        bOK = False
        ' Cleared so that a missing column reports an empty value in the requirement error.
        sValue = ""

        ' Ortsbezeichnung is free text: any non-blank value is accepted, and nothing is checked
        ' against a list.
        If oRow.Table.Columns.Contains("Ortsbezeichnung") Then
            'Ortsbezeichnung:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("Ortsbezeichnung"), "").ToString.Trim

            ' Whitespace-only text counts as missing, because the trimmed value is compared with
            ' "".
            If sValue.Trim <> "" Then
                bOK = True
            End If
        End If

        If Check_RequiredFields Then
            ' Reported only when both the global required-field switch and the Ortsbezeichnung
            ' option are on.
            If APPLICATION.Optionen.RequiredFields.Ortsbezeichnung Then
                If bOK = False Then
                    _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Ortsbezeichnung)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "Ortsbezeichnung",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If
            End If
        End If

        '------------------------------
        'Verhalten:
        '------------------------------
        bOK = False
        ' Cleared so a missing ID_Verhalten column reports "" instead of the previous section's
        ' value.
        sValue = ""

        ' Same pattern as ID_Toleranz: the column is optional, and "0" means unset.
        If oRow.Table.Columns.Contains("ID_Verhalten") Then
            'Verhalten:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Verhalten"), "").ToString.Trim

            ' "0" skips validation and leaves bOK False, so only the requirement can report it.
            If sValue.Trim <> "0" Then

                ' Validated against the reference list with the same category, species and module
                ' as every other list field.
                If Not IsValidValue("ID_Verhalten", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' The default message is used only when IsValidValue returns no text of
                        ' its own.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Verhalten vorhanden."
                        End If

                        ' Looked up in the Verhalten reference data in German, so the error shows
                        ' the behaviour text for a numeric ID.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, sValue, clsEnums.eSprache.German)
                        End If

                        ' Added only when reference-list checks are on. The requirement test below
                        ' still sees bOK False for the same value.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Verhalten",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Only an accepted behaviour value meets the Verhalten requirement.
                    bOK = True

                End If

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' Requirement for behaviour, subject to the species exemption below.
            If APPLICATION.Optionen.RequiredFields.Verhalten Then
                ' Covers a missing column, an unset "0" and a rejected value.
                If bOK = False Then

                    ' Negative-evidence and not-mapped species are exempt. Both flags are False
                    ' for an unknown species, so it is never exempt.
                    If bNegativNachweis = False And bNichtKartiert = False Then

                        ' Skipped when the reference-list branch has already turned sValue into
                        ' text.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, sValue, clsEnums.eSprache.German)
                        End If

                        ' The reported value is the looked-up text when the ID is numeric,
                        ' otherwise the raw string.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Verhalten)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "ID_Verhalten",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If
                End If
            End If
        End If


        '------------------------------
        'Nachweistyp:
        '------------------------------
        bOK = False
        ' Cleared so the requirement error shows "" when the ID_Nachweistyp column is absent.
        sValue = ""
        ' Same structure as the behaviour section, against the Nachweistyp reference list.
        If oRow.Table.Columns.Contains("ID_Nachweistyp") Then
            'Nachweistyp:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Nachweistyp"), "").ToString.Trim

            ' "0" marks an unset evidence type and is not passed to IsValidValue.
            If sValue.Trim <> "0" Then

                ' Rejection depends on the species-specific rules behind IsValidValue, not only on
                ' whether the ID exists.
                If Not IsValidValue("ID_Nachweistyp", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' Supplies the per-field message when IsValidValue leaves none.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Nachweistyp vorhanden."
                        End If

                        ' Numeric IDs are translated through the Nachweistyp reference data before
                        ' being reported.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, sValue, clsEnums.eSprache.German)
                        End If

                        ' Reported as InvalidRefListValues, separate from any RequiredFields entry
                        ' for the same field.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Nachweistyp",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Accepted values meet the Nachweistyp requirement.
                    bOK = True

                End If

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The evidence-type requirement also exempts negative-evidence and not-mapped species.
            If APPLICATION.Optionen.RequiredFields.Nachweistyp Then
                ' bOK is False for a missing column, "0" or a rejected value.
                If bOK = False Then

                    ' Exemption based on the flags derived from ID_Art at the start of the method.
                    If bNegativNachweis = False And bNichtKartiert = False Then

                        ' Translates a still-numeric ID to its German text for the message.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, sValue, clsEnums.eSprache.German)
                        End If

                        ' One entry per row at most for this requirement.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Nachweistyp)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "ID_Nachweistyp",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If
                End If
            End If
        End If


        '------------------------------
        'Reproduktion:
        '------------------------------

        bOK = False
        ' Cleared so the requirement error shows "" when the ID_Reproduktion column is absent.
        sValue = ""
        ' Same structure as the other reference-list fields, against the Reproduktion list.
        If oRow.Table.Columns.Contains("ID_Reproduktion") Then
            'Reproduktion:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Reproduktion"), "").ToString.Trim

            ' "0" is treated as unset and bypasses validation.
            If sValue.Trim <> "0" Then

                ' Checked with the species and module context, so the allowed values vary by
                ' species and add-in.
                If Not IsValidValue("ID_Reproduktion", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' Default message for a rejected reproduction value.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Reproduktion vorhanden."
                        End If

                        ' Uses the Reproduktion reference data for the German text of a numeric
                        ' ID.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, sValue, clsEnums.eSprache.German)
                        End If

                        ' Reported only with reference-list checks on.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Reproduktion",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Only an accepted value counts toward the Reproduktion requirement.
                    bOK = True

                End If

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' Reproduction requirement, with the species exemption below.
            If APPLICATION.Optionen.RequiredFields.Reproduktion Then
                ' A rejected value can produce both this requirement error and the reference-list
                ' error above.
                If bOK = False Then

                    ' Exempt for negative-evidence and not-mapped species.
                    If bNegativNachweis = False And bNichtKartiert = False Then

                        ' Skips the lookup if sValue was already replaced by text above.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, sValue, clsEnums.eSprache.German)
                        End If

                        ' The reported value follows the same rules as in the other list-based
                        ' requirements.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Reproduktion)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "ID_Reproduktion",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If

                End If
            End If
        End If


        '------------------------------
        'Einheit:
        '------------------------------
        bOK = False
        ' Cleared so a missing ID_Einheit column reports an empty value.
        sValue = ""

        ' Same structure as the other reference-list fields, against the Einheit list.
        If oRow.Table.Columns.Contains("ID_Einheit") Then
            'Einheit:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Einheit"), "").ToString.Trim

            ' "0" means no unit given.
            If sValue.Trim <> "0" Then

                ' The unit is validated in the category, species and module context.
                If Not IsValidValue("ID_Einheit", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' Default message when IsValidValue gives none.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Einheit vorhanden."
                        End If

                        ' Uses the Einheit reference data for the German text of a numeric ID.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, sValue, clsEnums.eSprache.German)
                        End If

                        ' Reference-list entry for a rejected unit.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Einheit",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Accepted units meet the Einheit requirement.
                    bOK = True

                End If

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' Unit requirement, with the species exemption below.
            If APPLICATION.Optionen.RequiredFields.Einheit Then
                ' Missing column, "0" and rejected values all count as not given.
                If bOK = False Then

                    ' Negative-evidence and not-mapped species are exempt.
                    If bNegativNachweis = False And bNichtKartiert = False Then

                        ' Translation only for values that are still numeric.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, sValue, clsEnums.eSprache.German)
                        End If

                        ' Requirement entry for a missing or invalid unit.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Einheit)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "ID_Einheit",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If
                End If
            End If
        End If


        '------------------------------
        'Beobachter:
        '------------------------------
        bOK = False
        ' Cleared so the observer requirement reports "" when the column is absent.
        sValue = ""

        ' The observer is checked only for presence. The GUID is neither validated nor looked up.
        If oRow.Table.Columns.Contains("GUID_Beobachter") Then
            'Beobachter:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Beobachter"), "").ToString.Trim

            ' Any non-blank text satisfies the observer requirement, even one that is not a GUID.
            If sValue.Trim <> "" Then
                bOK = True

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The observer requirement has no species exemption.
            If APPLICATION.Optionen.RequiredFields.Beobachter Then
                If bOK = False Then
                    ' The reported value is "" for a missing or blank observer.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                     .ErrorMsg = "Pflichtfeldangabe fehlt (Beobachter)",
                     .TableName = "tblDaten",
                     .ErrorFieldName = "GUID_Beobachter",
                     .ErrorFieldValue = sValue,
                     .KeyFieldName = "GUID_Daten",
                     .KeyValue = sGUID_Daten_Std,
                     .Type = clsEnums.eCheckMBCSItemType.RequiredFields})
                End If
            End If
        End If


        '------------------------------
        'Bestimmer:
        '------------------------------
        bOK = False
        ' Cleared for the same reason as in the observer section.
        sValue = ""

        ' The determiner is also checked only for presence.
        If oRow.Table.Columns.Contains("GUID_Bestimmer") Then
            'Bestimmer:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Bestimmer"), "").ToString.Trim

            ' Any non-blank value counts as given.
            If sValue.Trim <> "" Then
                bOK = True

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The determiner requirement applies to every species.
            If APPLICATION.Optionen.RequiredFields.Bestimmer Then
                If bOK = False Then
                    ' Added only when the global switch and the Bestimmer option are both on.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                     .ErrorMsg = "Pflichtfeldangabe fehlt (Bestimmer)",
                     .TableName = "tblDaten",
                     .ErrorFieldName = "GUID_Bestimmer",
                     .ErrorFieldValue = sValue,
                     .KeyFieldName = "GUID_Daten",
                     .KeyValue = sGUID_Daten_Std,
                     .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If
            End If
        End If

        '------------------------------
        'Quelle:
        '------------------------------
        bOK = False
        ' Cleared so that an absent Quelle column reports "".
        sValue = ""

        ' Quelle is free text with a presence check only.
        If oRow.Table.Columns.Contains("Quelle") Then
            'Quelle:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("Quelle"), "").ToString.Trim

            ' Whitespace-only text counts as missing.
            If sValue.Trim <> "" Then
                bOK = True

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The source requirement has no species exemption.
            If APPLICATION.Optionen.RequiredFields.Quelle Then
                If bOK = False Then
                    ' Requirement entry for a missing source.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                     .ErrorMsg = "Pflichtfeldangabe fehlt (Quelle)",
                     .TableName = "tblDaten",
                     .ErrorFieldName = "Quelle",
                     .ErrorFieldValue = sValue,
                     .KeyFieldName = "GUID_Daten",
                     .KeyValue = sGUID_Daten_Std,
                     .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If
            End If
        End If


        '------------------------------
        'Herkunft:
        '------------------------------
        bOK = False
        ' Cleared so an absent GUID_Herkunft column reports "".
        sValue = ""

        ' The origin GUID is checked only for presence, like observer and determiner.
        If oRow.Table.Columns.Contains("GUID_Herkunft") Then
            'Herkunft:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("GUID_Herkunft"), "").ToString.Trim

            ' Any non-blank text satisfies the requirement.
            If sValue.Trim <> "" Then
                bOK = True
            End If

        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The origin requirement applies regardless of species.
            If APPLICATION.Optionen.RequiredFields.Herkunft Then
                If bOK = False Then
                    ' Requirement entry for a missing origin.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                     .ErrorMsg = "Pflichtfeldangabe fehlt (Herkunft)",
                     .TableName = "tblDaten",
                     .ErrorFieldName = "GUID_Herkunft",
                     .ErrorFieldValue = sValue,
                     .KeyFieldName = "GUID_Daten",
                     .KeyValue = sGUID_Daten_Std,
                     .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If
            End If

        End If


        '------------------------------
        'Anzahl:
        '------------------------------
        bOK = False
        ' Cleared so an absent Anzahl_Min column reports "".
        sValue = ""

        ' The count is not a reference-list value, so only its minimum is tested with IsNumber.
        If oRow.Table.Columns.Contains("Anzahl_Min") Then
            'Anzahl:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("Anzahl_Min"), "").ToString.Trim

            ' A numeric Anzahl_Min satisfies the count requirement whatever its size, including 0.
            ' No range is enforced here.
            If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                bOK = True

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' Count requirement, with the species exemption below.
            If APPLICATION.Optionen.RequiredFields.Anzahl Then
                ' A missing, empty or non-numeric minimum count leaves bOK False.
                If bOK = False Then

                    ' Negative-evidence and not-mapped species are exempt.
                    If bNegativNachweis = False And bNichtKartiert = False Then

                        ' The field name reported is Anzahl_Min, even though the message says
                        ' Anzahl.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Anzahl)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "Anzahl_Min",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If
                End If
            End If
        End If


        '------------------------------
        'Qualität:
        '------------------------------
        bOK = False
        ' Cleared so an absent ID_Qualitaet column reports "".
        sValue = ""

        ' Same reference-list structure, against the Qualitaet list.
        If oRow.Table.Columns.Contains("ID_Qualitaet") Then
            'Qualitaet:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Qualitaet"), "").ToString.Trim
            ' "0" means no quality given and skips validation.
            If sValue.Trim <> "0" Then

                ' Validated with category, species and module like the other list fields.
                If Not IsValidValue("ID_Qualitaet", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' Default message when IsValidValue supplies none.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Qualitaet vorhanden."
                        End If

                        ' Uses the Qualitaet reference data for the German text of a numeric ID.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, sValue, clsEnums.eSprache.German)
                        End If

                        ' Reference-list entry for a rejected quality value.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Qualitaet",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Accepted quality values meet the requirement.
                    bOK = True

                End If

            End If
        End If


        'Pflichtfeld:
        If Check_RequiredFields Then
            ' Quality requirement, with the species exemption below.
            If APPLICATION.Optionen.RequiredFields.Qualitaet Then
                ' Missing, "0" or rejected values count as not given.
                If bOK = False Then

                    ' Negative-evidence and not-mapped species are exempt.
                    If bNegativNachweis = False And bNichtKartiert = False Then

                        ' Translation runs only if the value is still numeric.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, sValue, clsEnums.eSprache.German)
                        End If

                        ' Requirement entry for quality.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                             .ErrorMsg = "Pflichtfeldangabe fehlt (Qualität)",
                             .TableName = "tblDaten",
                             .ErrorFieldName = "ID_Qualitaet",
                             .ErrorFieldValue = sValue,
                             .KeyFieldName = "GUID_Daten",
                             .KeyValue = sGUID_Daten_Std,
                             .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If
                End If
            End If
        End If


        '------------------------------
        'Genauigkeit Anzahl:
        '------------------------------
        bOK = False
        ' Cleared so an absent ID_GenauigkeitAnzahl column reports "".
        sValue = ""

        ' Reference list for count accuracy, structured like the other list fields.
        If oRow.Table.Columns.Contains("ID_GenauigkeitAnzahl") Then
            'GenauigkeitAnzahl:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_GenauigkeitAnzahl"), "").ToString.Trim

            ' "0" is treated as unset.
            If sValue.Trim <> "0" Then

                ' Species- and module-dependent validation of the accuracy ID.
                If Not IsValidValue("ID_GenauigkeitAnzahl", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' Default message when none is returned.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_GenauigkeitAnzahl vorhanden."
                        End If

                        ' Uses the GenauigkeitAnzahl reference data for the German text of a
                        ' numeric ID.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, sValue, clsEnums.eSprache.German)
                        End If

                        ' Reference-list entry for a rejected accuracy value.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_GenauigkeitAnzahl",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Accepted values satisfy the count-accuracy requirement.
                    bOK = True

                End If

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' Count-accuracy requirement, with the species exemption below.
            If APPLICATION.Optionen.RequiredFields.GenauigkeitAnzahl Then
                ' Not given means a missing column, "0" or a rejected value.
                If bOK = False Then
                    ' Negative-evidence and not-mapped species are exempt.
                    If bNegativNachweis = False And bNichtKartiert = False Then

                        ' Translates a still-numeric ID before reporting it.
                        If clsGlobalFunctions.IsNumber(sValue.Trim) Then
                            sValue = APPLICATION.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, sValue, clsEnums.eSprache.German)
                        End If

                        ' Requirement entry for count accuracy.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                             .ErrorMsg = "Pflichtfeldangabe fehlt (Genauigkeit (Anzahl))",
                             .TableName = "tblDaten",
                             .ErrorFieldName = "ID_GenauigkeitAnzahl",
                             .ErrorFieldValue = sValue,
                             .KeyFieldName = "GUID_Daten",
                             .KeyValue = sGUID_Daten_Std,
                             .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                    End If
                End If
            End If
        End If

        '------------------------------
        'Herausgabegenauigkeit:
        '------------------------------
        bOK = False
        ' Cleared so an absent ID_Herausgabegenauigkeit column reports "".
        sValue = ""

        ' Release accuracy is validated against its reference list like the other ID fields.
        If oRow.Table.Columns.Contains("ID_Herausgabegenauigkeit") Then
            'Herausgabegenauigkeit:
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Herausgabegenauigkeit"), "").ToString.Trim

            ' "0" means unset and bypasses validation.
            If sValue.Trim <> "0" Then

                ' Species- and module-dependent validation of the release-accuracy ID.
                If Not IsValidValue("ID_Herausgabegenauigkeit", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' Default message when IsValidValue supplies none.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Herausgabegenauigkeit vorhanden."
                        End If

                        ' No reference-data lookup is done here, so the error shows the raw ID
                        ' rather than its text.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Herausgabegenauigkeit",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Accepted values meet the release requirement.
                    bOK = True

                End If

            End If
        End If


        'Pflichtfeld:
        If Check_RequiredFields Then
            ' Controlled by the Herausgabe option, with no species exemption.
            If APPLICATION.Optionen.RequiredFields.Herausgabe Then
                ' Missing column, "0" or a rejected value all trigger the entry.
                If bOK = False Then
                    ' The reported value is the raw ID string.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Herausgabe)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "ID_Herausgabegenauigkeit",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})

                End If
            End If
        End If


        '------------------------------
        'Verwendung:
        '------------------------------
        bOK = False
        ' Cleared so an absent ID_Verwendung column reports "".
        sValue = ""

        ' Same reference-list pattern as release accuracy, and again without text lookup.
        If oRow.Table.Columns.Contains("ID_Verwendung") Then
            ' DBNull becomes "", which is not "0" and is therefore passed to IsValidValue.
            sValue = Components.clsGlobalFunctions.NZ(oRow.Item("ID_Verwendung"), "").ToString.Trim

            ' "0" means no use given.
            If sValue.Trim <> "0" Then

                ' Species- and module-dependent validation of the use ID.
                If Not IsValidValue("ID_Verwendung", lID_Kategorie, lID_Art, lID_Add_In, sValue, True, sErrorMsg) Then

                    'ungültige Werte:
                    If Check_InvalidRefListValues = True Then

                        ' Default message when none is returned.
                        If sErrorMsg.Trim = "" Then
                            sErrorMsg = "Keine gültige Angabe für ID_Verwendung vorhanden."
                        End If

                        ' The raw ID string is reported, with no lookup.
                        _Errors.Add(New clsCheck_MBCS_Item With {
                            .ErrorMsg = sErrorMsg,
                            .TableName = "tblDaten",
                            .ErrorFieldName = "ID_Verwendung",
                            .ErrorFieldValue = sValue,
                            .KeyFieldName = "GUID_Daten",
                            .KeyValue = sGUID_Daten_Std,
                            .Type = clsEnums.eCheckMBCSItemType.InvalidRefListValues})

                    End If
                Else
                    ' Accepted values meet the Verwendung requirement.
                    bOK = True

                End If

            End If
        End If

        'Pflichtfeld:
        If Check_RequiredFields Then
            ' The empty Then branch means nothing happens when the option is off. Otherwise a
            ' missing or rejected value is reported, with no species exemption.
            If APPLICATION.Optionen.RequiredFields.Verwendung = False Then

            Else
                ' bOK False covers a missing column, "0" and a rejected value.
                If bOK = False Then
                    ' Requirement entry for use.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Pflichtfeldangabe fehlt (Verwendung)",
                         .TableName = "tblDaten",
                         .ErrorFieldName = "ID_Verwendung",
                         .ErrorFieldValue = sValue,
                         .KeyFieldName = "GUID_Daten",
                         .KeyValue = sGUID_Daten_Std,
                         .Type = clsEnums.eCheckMBCSItemType.RequiredFields})
                End If
            End If
        End If


        '---------------------------
        'Prüfung auf Gebietsfremden Taxa wird über die Prüfung auf Taxa gemacht




        'Benutzerdefinierte Prüfungen:
        If Check_UserChecks Then

            ' Runs every configured user check against this row. Afterwards the row is always
            ' passed to Do_CheckBeobachtungen_AddToCheckData with the standardised GUID, whether
            ' or not errors were found.
            For Each oUserCheck As clsUserCheck In User_Checks
                ' Checks with a SpecialFunction above 0 are system checks and are skipped in this
                ' per-row pass.
                If oUserCheck.SpecialFunction > 0 Then
                    'Systemprüfung:
                    'ignorieren im Laufe des Modules!


                Else
                    ' Only Modus Beobachtungen is handled here; checks with any other mode do
                    ' nothing for this row.
                    Select Case oUserCheck.Modus

                        ' The user check receives the row, the standardised GUID and the parsed
                        ' coordinates. The coordinates are 0 when not numeric and keep rejected
                        ' out-of-range values.
                        Case clsUserCheck.eModus.Beobachtungen
                            'Standardprüfung:
                            Do_CheckBeobachtungen_Row_UserCheck(oUserCheck, oRow, sGUID_Daten_Std, dX_WGS84, dY_WGS84)

                    End Select
                End If
            Next
        End If

        'Aktualisierung der Checkdaten:
        Do_CheckBeobachtungen_AddToCheckData(oRow, sGUID_Daten_Std)


    End Sub

#End Region




End Class
