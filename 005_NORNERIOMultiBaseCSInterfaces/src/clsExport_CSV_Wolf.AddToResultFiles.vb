' Builds one delimited text line per observation record and appends it to a CSV file chosen by the
' record's add-in type, creating that file the first time a record of the type appears.
' AddToResultFiles reads the shared fields from the main DataRow, looks up coded values in
' MemoryData and derives place names and Gauss-Krüger coordinates from the WGS84 position. A
' Select Case then appends the type-specific columns, taken mostly from the monitoring rows. The
' private structure udtGangart only carries gait entries collected for track records. The
' _FileNames dictionary links each add-in type to its file name from one call to the next.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports BaseFunctions = NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class clsExport_CSV_Wolf
    Inherits clsExport_Basis
    Implements iExport

    ''' <summary>
    ''' Holds one gait entry taken from a monitoring row whose ID_Parameter is 81, and only the
    ''' track (Spur) branch uses it. As a Structure it is a value type, so adding oGangart to
    ''' lstGangarten stores a copy, and the next New udtGangart does not change entries already in
    ''' the list.
    ''' </summary>
    Private Structure udtGangart

        ''' <summary>
        ''' Copied from Data_2 of the monitoring row. Only rows whose Data_2 is 579, 580 or 581 are
        ''' kept, and this value decides which group of six output slots the entry fills.
        ''' </summary>
        Public Lage As Integer
        ''' <summary>
        ''' Data_1 converted with CStr, so a null becomes "0". The code is compared as a string with
        ''' "133" to "136" to pick the gait name, so any other code gives an empty column.
        ''' </summary>
        Public Gangart As String
        ''' <summary>
        ''' Data_3 converted with CInt, 0 when null; written only to the width slots.
        ''' </summary>
        Public Breite As Integer
        ''' <summary>
        ''' Data_4 converted with CInt, 0 when null; written only to the length slots.
        ''' </summary>
        Public Laenge As Integer

    End Structure


    ''' <summary>
    ''' Appends exactly one line for oRow, or nothing when its ID_AddIn is not one of the exported
    ''' types. oRow must supply every column read below: ID_AddIn, GUID_Daten, Datum, Monat, Jahr,
    ''' xWGS84, yWGS84, ID_Daten, the lookup IDs, Ortsbezeichnung and Anzahl_Min. oRows_Monitoring
    ''' feeds the type-specific columns and is iterated directly with For Each in the track branch,
    ''' so it must not be Nothing for track records. oRows_Details is used only for the Meldepflicht
    ''' column.
    ''' </summary>
    Private Sub AddToResultFiles(oRow As DataRow, oRows_Monitoring As DataRow(), oRows_Details As DataRow())
        'Gemäß den im April 2025 durchgeführten Abstimmungen
        Dim eAddInType As clsEnums.eAddInType
        ' Nullable, so a record without a usable date can be told apart from one with a date. When
        ' it has a value, it overrides the Monat and Jahr columns and also supplies the time of
        ' day for camera-trap records.
        Dim datDatum As Date?
        Dim strMonat As String = ""
        Dim strJahr As String = ""
        Dim strFileName As String = ""
        ' Collects every column of the line in order. Nothing is written until the single
        ' WriteAllText at the end, so an exception anywhere in between adds no line for this
        ' record.
        Dim strInfo As New StringBuilder
        ' Scratch buffer for the combined free-text column that several types use: an optional
        ' first value followed by labelled extras separated by ";".
        Dim strResult As New StringBuilder
        Dim strTemp As String = ""
        Dim intTemp As Integer = 0
        Dim dblRW As Double?
        Dim dblHW As Double?
        Dim dblX As Double
        Dim dblY As Double
        ' Rebuilt with New for each matching monitoring row, so values from an earlier row never
        ' leak into the next entry.
        Dim oGangart As udtGangart
        ' Filled twice in the track branch: first with the Lage 580 and 581 entries and then,
        ' after Clear, with the Lage 579 entries.
        Dim lstGangarten As New List(Of udtGangart)
        ' Numeric Wert values of parameter-85 rows whose ID_Referenz is 134, kept in row order.
        ' Together with intGangart_Abstand_Summe they give the count and the rounded average
        ' written at the end of the spacing columns.
        Dim lstGangartAbstaende As New List(Of Integer)
        Dim intGangart_Abstand_Summe As Integer = 0

        ' NZ maps a null ID_AddIn to 0 before the integer is converted to the enum. A missing type
        ' therefore flows into the Select Case below like any other value instead of failing here.
        eAddInType = CInt(clsGlobalFunctions.NZ((oRow("ID_AddIn")), 0))

        'Nur diese AddIn-Typen werden exportiert
        Select Case eAddInType
            ' Eleven add-in types are exported, and each has its own branch in the second Select
            ' Case further down. A type added here without a matching branch there would still get
            ' the common columns, but none of its own.
            Case clsEnums.eAddInType.Sichtbeobachtung, clsEnums.eAddInType.Stuetzpunkte, clsEnums.eAddInType.Losungsbeobachtung, clsEnums.eAddInType.Tierkot, clsEnums.eAddInType.Spur,
                 clsEnums.eAddInType.Tierkadaver, clsEnums.eAddInType.Riss, clsEnums.eAddInType.Gencheck, clsEnums.eAddInType.Fotofallen, clsEnums.eAddInType.RissTat, clsEnums.eAddInType.Besenderung
            ' Every other type leaves without writing a line or creating a file. This includes the
            ' 0 produced by a null ID_AddIn, unless 0 is one of the listed members.
            Case Else
                Exit Sub
        End Select

        ' The output file is created only once per add-in type. Later records of the same type
        ' reuse the name stored in _FileNames, so all records of a type end up in the same file.
        If Not _FileNames.ContainsKey(eAddInType) Then
            ' The name is the current date as yyyy-MM-dd, an underscore and the enum member name
            ' from ToString(). For example, a track record gives "<date>_Spur.csv". The date comes
            ' from Now at the moment the first record of that type is seen, not from the record.
            strFileName = $"{Now.ToString("yyyy-MM-dd")}_{eAddInType.ToString()}.csv"
            ' CreateExportFile receives both the type and the name. The later lookup
            ' _FileNames(eAddInType) depends on an entry for the type being present after this
            ' step.
            If Not CreateExportFile(eAddInType, strFileName) Then
                ' A failed creation is logged against the record's formatted GUID and its ID_AddIn
                ' value. Execution does not leave the method here; it goes on to build and write
                ' the line.
                ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std((clsGlobalFunctions.NZ((oRow("GUID_Daten")), "")).ToString()), "ID_AddIn", CStr(clsGlobalFunctions.NZ((oRow("ID_AddIn")), 0)), "Die Ausgabedatei für den AddIn-Typ konnte nicht gestellt werden.", 0, True))
            End If
        End If

        datDatum = clsGlobalFunctions.DBValueToNullableDate(oRow("Datum"), False)
        ' Monat and Jahr are read as integers and turned into strings first, as a fallback. For
        ' example, Monat 7 and Jahr 2023 give "7" and "2023", which the monitoring-year check
        ' below compares as plain strings.
        strMonat = clsGlobalFunctions.DBValueToInteger(oRow("Monat")).ToString()
        strJahr = clsGlobalFunctions.DBValueToInteger(oRow("Jahr")).ToString()
        If datDatum.HasValue Then 'Wenn gültiges KB-Datum vorhanden ist, diese Werte verwenden und nicht die Monat-Jahr-Spalten
            ' Date.Month and Date.Year are Integers converted implicitly to String, so a date in
            ' March gives "3", not "03".
            strMonat = datDatum.Value.Month
            strJahr = datDatum.Value.Year
        End If
        ' A stored 0 means no value. Clearing it makes the Jahr and Monat columns empty instead of
        ' showing "0", and the monitoring-year step then sees an empty string.
        If strMonat.Trim() = "0" Then strMonat = ""
        If strJahr.Trim() = "0" Then strJahr = ""

        ' Both WGS84 values are nullable. Every coordinate-dependent column below checks HasValue,
        ' and the place-name and projected columns need both values at once.
        dblRW = clsGlobalFunctions.DBValueToNullableDouble(oRow("xWGS84"))
        dblHW = clsGlobalFunctions.DBValueToNullableDouble(oRow("yWGS84"))

        ' Read after the creation step, so the name is the one stored for the type, whether it was
        ' created just now or by an earlier call.
        strFileName = _FileNames(eAddInType)

        ' A null ID_Daten becomes "0" and then goes through the same IsNumber test as any other
        ' value. A value that fails the test becomes an empty first column instead of being
        ' written as text.
        strTemp = CStr(clsGlobalFunctions.NZ((oRow("ID_Daten")), "0"))
        If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = ""

        'Als 1. Spalte die ID unserer Datenbank
        strInfo.Append(strTemp & Properties.Trennzeichen)

        'Externe ID
        strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

        'Nachweissicherheit
        strTemp = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, CStr(clsGlobalFunctions.NZ(oRow("ID_Nachweissicherheit"), "0")), clsEnums.eSprache.German)
        ' The quality ID is looked up in MemoryData and written as its German text (eSprache.German).
        strInfo.Append(GetResultItem(strTemp, 22, "", True) & Properties.Trennzeichen)

        'Meldepflicht
        strTemp = GetResultRowDetailItem(oRows_Details, 111, 55, "", True)
        ' The only column taken from oRows_Details. The result of GetResultRowDetailItem is
        ' appended as returned, without another GetResultItem call around it.
        strInfo.Append(strTemp & Properties.Trennzeichen)

        'Nachweissicherheit (Erst)
        strTemp = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, CStr(clsGlobalFunctions.NZ(oRow("ID_Nachweissicherheit_Erst"), "0")), clsEnums.eSprache.German)
        ' Same MemoryData lookup as the Nachweissicherheit column, but on
        ' ID_Nachweissicherheit_Erst; a null ID is passed to GetValue as "0".
        strInfo.Append(GetResultItem(strTemp, 22, "", True) & Properties.Trennzeichen)

        'Befundnummer
        strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

        'KB-Datum
        If datDatum.HasValue Then
            ' Only the date part is written, as yyyy-MM-dd. The time of day is used solely by the
            ' camera-trap branch further down.
            strInfo.Append(GetResultItem(datDatum.Value.ToString("yyyy-MM-dd"), 20, "", True) & Properties.Trennzeichen)
        Else
            ' Without a valid Datum this column stays empty, even when the Monat and Jahr columns
            ' are filled from their own fields.
            strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
        End If

        'Jahr
        strInfo.Append(GetResultItem(strJahr, 4, "", True) & Properties.Trennzeichen)

        'Monitoringjahr (Mai bis April)
        If BaseFunctions.IsNumber(strMonat) AndAlso BaseFunctions.IsNumber(strJahr) Then
            ' The monitoring year runs from May to April: months 5 to 12 keep the calendar year,
            ' and all other months count towards the previous year. For example, June 2024 gives
            ' 2024 and March 2024 gives 2023.
            Select Case strMonat.Trim()
                ' The comparisons are against plain strings, so they depend on strMonat having no
                ' leading zero; a value such as "05" would reach Case Else and shift the year.
                Case "5", "6", "7", "8", "9", "10", "11", "12"
                    strInfo.Append(GetResultItem(strJahr, 5, "", True) & Properties.Trennzeichen)
                ' Months 1 to 4, and any other numeric month string, subtract one from the year.
                ' For example, January 2024 is written as 2023.
                Case Else
                    strInfo.Append(GetResultItem(CStr(CInt(strJahr) - 1), 5, "", True) & Properties.Trennzeichen)
            End Select
        Else
            ' If either part is missing or not numeric, the column stays empty rather than
            ' guessing a year.
            strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
        End If

        'Monat
        strInfo.Append(GetResultItem(strMonat, 2, "", True) & Properties.Trennzeichen)

        'Dez_Anfang
        strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

        'GenauigkeitDerAngabe
        strTemp = CStr(clsGlobalFunctions.NZ((oRow("ID_GenauigkeitDatum")), ""))
        ' A numeric ID is replaced by its German text from MemoryData. Non-numeric content,
        ' including the empty string that a null produces, is written unchanged.
        If BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.NachweisGenauigkeit, strTemp.Trim(), clsEnums.eSprache.German)
        strInfo.Append(GetResultItem(strTemp, 99, "", True) & Properties.Trennzeichen)

        'Datumgueltig
        strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

        'Land
        strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

        'Raum
        strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

        ' The place names and both coordinate pairs need both WGS84 values. With only one of them
        ' present, all seven of these columns are left empty.
        If dblRW.HasValue AndAlso dblHW.HasValue Then
            'Raumplus (WGS84)
            strTemp = _App.GetGeographicItem(dblRW.Value, dblHW.Value, clsEnums.eGeographicItemGroup.NameThematischeKarte3)
            ' Each place-name column asks GetGeographicItem for a different item group at the same
            ' position, always passing the xWGS84 value first and the yWGS84 value second.
            strInfo.Append(GetResultItem(strTemp, 33, "", True) & Properties.Trennzeichen)

            'Ortsbezeichnung (WGS84)
            strTemp = _App.GetGeographicItem(dblRW.Value, dblHW.Value, clsEnums.eGeographicItemGroup.NameThematischeKarte2)
            ' When the NameThematischeKarte2 group yields nothing (blank after Trim), the OrtOD
            ' group is asked instead, so Ortsbezeichnung falls back to a second source instead of
            ' staying empty.
            If strTemp.Trim() = "" Then strTemp = _App.GetGeographicItem(dblRW.Value, dblHW.Value, clsEnums.eGeographicItemGroup.OrtOD)
            strInfo.Append(GetResultItem(strTemp, 55, "", True) & Properties.Trennzeichen)

            'Verortung (WGS84)
            strTemp = _App.GetGeographicItem(dblRW.Value, dblHW.Value, clsEnums.eGeographicItemGroup.NameThematischeKarte1)
            ' Verortung uses group NameThematischeKarte1, while Raumplus above uses
            ' NameThematischeKarte3.
            strInfo.Append(GetResultItem(strTemp, 255, "", True) & Properties.Trennzeichen)

            ' Working copies: the projection call receives dblX and dblY, so dblRW and dblHW keep
            ' the WGS84 values that the last two coordinate columns need.
            dblX = dblRW.Value
            dblY = dblHW.Value
            ' 4326 and 31468 are EPSG codes for WGS84 and for Gauss-Krüger zone 4, matching the
            ' "m. GK4" column labels. The GK4 columns print CInt of whatever dblX and dblY hold
            ' after the call, rounded to whole units with banker's rounding, so 4512345.5 becomes
            ' 4512346. The WGS84 columns use ToString with any comma replaced by a dot, so a
            ' German-culture "13,4049" is written as "13.4049".
            _App.NetObjects.Projection.ProjectPoint(dblX, dblY, 4326, 31468)

            'X-Koordinate (m. GK4)
            strInfo.Append(GetResultItem(CStr(CInt(dblX)), 0, "", False) & Properties.Trennzeichen)

            'Y-Koordinate (m. GK4)
            strInfo.Append(GetResultItem(CStr(CInt(dblY)), 0, "", False) & Properties.Trennzeichen)

            'X-Koordinate (WGS 84)
            strInfo.Append(GetResultItem(dblRW.Value.ToString().Replace(",", "."), 0, "", False) & Properties.Trennzeichen)

            'Y-Koordinate (WGS 84)
            strInfo.Append(GetResultItem(dblHW.Value.ToString().Replace(",", "."), 0, "", False) & Properties.Trennzeichen)
        Else
            'Raumplus (WGS84)
            strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
            'Ortsbezeichnung (WGS84)
            strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
            'Verortung (WGS84)
            strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
            'X-Koordinate (m. GK4)
            strInfo.Append(Properties.Trennzeichen)
            'Y-Koordinate (m. GK4)
            strInfo.Append(Properties.Trennzeichen)
            'X-Koordinate (WGS 84)
            strInfo.Append(Properties.Trennzeichen)
            'Y-Koordinate (WGS 84)
            strInfo.Append(Properties.Trennzeichen)
        End If

        'Genauigkeit der Verortung
        strTemp = CStr(clsGlobalFunctions.NZ((oRow("ID_Toleranz")), ""))
        ' Same pattern as GenauigkeitDerAngabe: a numeric ID_Toleranz becomes its German Toleranz
        ' text, and anything else is passed on unchanged.
        If BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz, strTemp.Trim(), clsEnums.eSprache.German)
        ' Last of the common columns; from here on, each add-in type appends its own columns.
        strInfo.Append(GetResultItem(strTemp, 11, "", True) & Properties.Trennzeichen)

        ' Each Case appends a fixed sequence of columns, and a column's position is simply the
        ' order of its Append call. Inserting, removing or reordering a call therefore shifts
        ' every later column of that type, including the coordinate block and Anzahl_Min near the
        ' end. Blank GetResultItem("", 0, "", True) calls keep columns that have no source in
        ' place.
        Select Case eAddInType

            ' Tierkot: the KotekInfo column combines monitoring item 70 with the labelled items
            ' 57, 58, 54 and 61 in strResult, and the remaining columns map single items or the
            ' main row.
            Case clsEnums.eAddInType.Tierkot
                strResult.Clear()
                ' The first value goes in without a label. Each later item gets a ";" in front of
                ' it only when the buffer already holds text, so no leading separator appears. For
                ' example, item 70 "frisch" and item 57 "3" give "frisch;Abstand (min): 3"; with
                ' item 70 empty and only item 58 "5", the result is "Abstand (max): 5".
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 70, 0, "", False))
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 57, 0, "", False)
                ' Blank and whitespace-only values are skipped entirely, label included, so an
                ' unset item adds nothing to KotekInfo.
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Abstand (min): {strTemp.Trim()}")
                End If
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 58, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Abstand (max): {strTemp.Trim()}")
                End If
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 54, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Hund dabei: {strTemp.Trim()}")
                End If
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 61, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Lichtquelle: {strTemp.Trim()}")
                End If

                'Standort
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 255, "", True) & Properties.Trennzeichen)
                'Bemerkung_Standort
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 135, 55, "", True)}{Properties.Trennzeichen}")
                'FundHT
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 53, 33, "", True)}{Properties.Trennzeichen}")
                'Churung GK 4 y
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 62, 60, "", True)}{Properties.Trennzeichen}")
                'FundbestStandort
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 55, 22, "", True)}{Properties.Trennzeichen}")
                'FundbestAusweich
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 56, 22, "", True)}{Properties.Trennzeichen}")
                'TierkotBem
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 71, 55, "", True)}{Properties.Trennzeichen}")
                'Einschätzung_Gefahrenpot
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 136, 55, "", True)}{Properties.Trennzeichen}")
                'Verursacherzuordnung
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 59, 55, "", True)}{Properties.Trennzeichen}")
                'FotodokumentInfo
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Standort_Indiz
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 60, 55, "", True)}{Properties.Trennzeichen}")
                'Standort_Vermanderung
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 64, 22, "", True)}{Properties.Trennzeichen}")
                'Standort_Vermanderung_info
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 65, 255, "", True)}{Properties.Trennzeichen}")
                'Nachweis
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 66, 155, "", True)}{Properties.Trennzeichen}")
                'Maßnahmenerfolg
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 67, 55, "", True)}{Properties.Trennzeichen}")
                'Maßnahmencheck
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 68, 55, "", True)}{Properties.Trennzeichen}")
                'Sonstiges_Info
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Kotek
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 88, 55, "", True)}{Properties.Trennzeichen}")
                'KotekInfo
                strInfo.Append($"{GetResultItem(strResult.ToString(), 0, "", True)}{Properties.Trennzeichen}")
                'LatrinenstaerkeAnzahl
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 138, 22, "", True)}{Properties.Trennzeichen}")
                'Stadiumfrischnichtfrisch
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 137, 55, "", True)}{Properties.Trennzeichen}")
                'KotUrinverfarbung
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'KotUrinverfarbung_info
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Proben_Kot
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Proben_Kot_info
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Proben_Kot_vorhanden
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Proben_Kot_vorhanden_aufbewahrungsort
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Koordinatenerfassung_x
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                'Koordinatenerfassung_y
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                'Verortung_x
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                'Verortung_y
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                'Punktgenauigkeit
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                'Verortung_x_y
                intTemp = 0
                ' Verortung_x_y adds the numeric values of items 222 and 223, and a part that
                ' fails IsNumber counts as 0. For example, "3" and "" give 3, and two empty items
                ' give 0 rather than an empty column. These fetches pass "" and False, instead of
                ' the "0" and True used for the single columns above.
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                ' IsNumber is checked before CInt, so text in the item never reaches the
                ' conversion. If IsNumber accepts a decimal value, CInt rounds it to an integer
                ' before it is added.
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                'Punktgenauigkeit_x_y
                intTemp = 0
                ' Punktgenauigkeit_x_y is summed the same way, from items 223 and 224.
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                'Prozente_Kotabdeckung
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")
                'Anzahl_Min
                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                ' Anzahl_Min comes from the main row, not the monitoring rows. Null and
                ' non-numeric values are replaced by "0" before the column is written.
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                'anzahl_max
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Staerkl
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Kot_Verteilung
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Verschleppung
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Besondereindikatoren
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 69, 255, "", True)}{Properties.Trennzeichen}")

                'Kleinsauger
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Fremder_Tierkot
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'surrogat
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'surrogat_info
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Nebenuntersuchung
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' Seven more unlabelled blank columns follow Nebenuntersuchung and close the
                ' Tierkot line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Tierkadaver: Allgemeine_Vorbemerkung joins item 109 with item 225, which carries the
            ' label "Sendehalsband".
            Case clsEnums.eAddInType.Tierkadaver

                strResult.Clear()
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 109, 0, "", False))

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 225, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Sendehalsband: {strTemp.Trim()}")
                End If

                'Standort
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 255, "", True) & Properties.Trennzeichen)
                'GBF_Haare
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 105, 33, "", True)}{Properties.Trennzeichen}")
                'GBF_Knochen
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 104, 33, "", True)}{Properties.Trennzeichen}")
                'GBF_Sonstige
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 106, 33, "", True)}{Properties.Trennzeichen}")
                'Allg_Zustand_LG_Info
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 122, 255, "", True)}{Properties.Trennzeichen}")
                'Wann_Gefunden
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Wann_gestorben
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 121, 22, "", False)
                ' Wann_gestorben prefers item 121 and falls back to item 120 only when 121 is
                ' blank. The chosen value is then passed to GetResultItem with 0 and True.
                If strTemp.Trim() = "" Then strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 120, 22, "", False)
                strInfo.Append(GetResultItem(strTemp, 0, "", True) & Properties.Trennzeichen)
                'Bemerkung_Standort
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 119, 55, "", True)}{Properties.Trennzeichen}")
                'FundHT
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 118, 55, "", True)}{Properties.Trennzeichen}")
                'ChurungGK4
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 117, 55, "", True)}{Properties.Trennzeichen}")
                'ChangJahrGK4
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 116, 55, "", True)}{Properties.Trennzeichen}")
                'TierPOP_Behandl_Ort
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 115, 22, "", True)}{Properties.Trennzeichen}")
                'TierPOP_Info_Behandl_Info
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 114, 255, "", True)}{Properties.Trennzeichen}")
                'TierPOP_Status
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 111, 22, "", True)}{Properties.Trennzeichen}")
                ' Two unlabelled blank columns between TierPOP_Status and Allgemeine_Vorbemerkung.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Allgemeine_Vorbemerkung
                strInfo.Append(GetResultItem(strResult.ToString(), 0, "", True) & Properties.Trennzeichen)
                'Verursacher_Vermutung
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 108, 22, "", True)}{Properties.Trennzeichen}")
                'GefaehrtenTier
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 107, 55, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block, the same gap found in most other
                ' branches.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Koordinatenerfassung_x
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                'Koordinatenerfassung_y
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                'Verortung_x
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                'Verortung_y
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                'Punktgenauigkeit
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                'Verortung_x_y
                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                'Punktgenauigkeit_x_y
                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                'Prozente_Kotabdeckung
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                'Anzahl_Min
                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Five blank columns, then items 113, 112 and 110, and two more blanks end the
                ' Tierkadaver line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 113, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 112, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 110, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Sichtbeobachtung has no combined text column. After the location name it writes
            ' items 6, 1, 2, 3, 4, 5, 7, 8, 102 and 101 in that order, so the item numbers do not
            ' follow the column order.
            Case clsEnums.eAddInType.Sichtbeobachtung

                ' Ortsbezeichnung from the main row, with null becoming "", passed with 255 as in
                ' the Tierkot and Tierkadaver branches.
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 255, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 6, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 1, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 2, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 3, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 4, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 5, 55, "", True)}{Properties.Trennzeichen}")
                ' Item 7 is the only item in this branch passed with 0 instead of 22 or 55.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 7, 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 8, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 102, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 101, 55, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' Coordinate block present in every branch: items 218, 219, 222, 223 and 224 are
                ' the only calls that pass "0" as the fourth argument. The two sums, item 226 and
                ' Anzahl_Min follow.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                ' Same two sums as in the other branches: 222 plus 223, then 223 plus 224, with
                ' non-numeric parts counting as 0.
                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                ' Anzahl_Min follows the same rule as in the other branches: null or non-numeric
                ' values are written as "0".
                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Five trailing blank columns end the line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Losungsbeobachtung: Bemerkungen joins item 48 with items 52 and 227, both labelled
            ' "Ergebnis der Untersuchung", and with items 228 and 51, both labelled "Losung
            ' weitergeleitet an".
            Case clsEnums.eAddInType.Losungsbeobachtung

                strResult.Clear()
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 48, 0, "", False))

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 52, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Ergebnis der Untersuchung: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 227, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Ergebnis der Untersuchung: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 228, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Losung weitergeleitet an: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 51, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Losung weitergeleitet an: {strTemp.Trim()}")
                End If

                ' Reset before each coordinate, so a missing dblRW writes an empty column instead
                ' of text left over in strTemp.
                strTemp = ""
                'RW
                If dblRW.HasValue Then strTemp = dblRW.Value.ToString().Replace(",", ".")
                ' RW and HW repeat the raw WGS84 values with "," replaced by ".". Each value is
                ' checked on its own, so one can be written while the other stays empty.
                strInfo.Append(GetResultItem(strTemp.Trim(), 22, "", True) & Properties.Trennzeichen)

                strTemp = ""
                'HW
                If dblHW.HasValue Then strTemp = dblHW.Value.ToString().Replace(",", ".")
                strInfo.Append(GetResultItem(strTemp.Trim(), 22, "", True) & Properties.Trennzeichen)

                'KP1_PO_Aufnahmezeitpunkt
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 100, 22, "", True)}{Properties.Trennzeichen}")
                'KP_POAufname_Reso_ID
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 98, 22, "", True)}{Properties.Trennzeichen}")
                'KP_POAnuname_Reso_Text
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Standort
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 0, "", True) & Properties.Trennzeichen)
                ' Blank column between Standort and Bemerkung_Standort.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Bemerkung_Standort
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 103, 55, "", True)}{Properties.Trennzeichen}")
                'FundHT
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 39, 55, "", True)}{Properties.Trennzeichen}")
                'Churung_GK_4_Rechtswert
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 89, 55, "", True)}{Properties.Trennzeichen}")
                'Churung_GK_4_Hochwert
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 90, 55, "", True)}{Properties.Trennzeichen}")
                'CHangJahrGK4
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 40, 22, "", True)}{Properties.Trennzeichen}")
                'FarbeLosung_gelbbraun
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 41, 11, "", True)}{Properties.Trennzeichen}")
                'FarbeLosungBraun
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 42, 11, "", True)}{Properties.Trennzeichen}")
                'FarbeLosung_schwarzbraun
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 43, 11, "", True)}{Properties.Trennzeichen}")
                'TierischeSubstanz
                strTemp = ""
                ' Trim and then ToLower are applied to both sides, so "Ja", "ja" and " JA " all
                ' match.
                If GetResultRowMonitoringItem(oRows_Monitoring, 44, 11, "", False).Trim().ToLower() = "Ja".ToLower() Then strTemp = "Haare"
                ' Item 45 adds the second text, preceded by ", " only if item 44 already set
                ' "Haare". Both items "Ja" give "Haare, Knochenstücke/ Schalen (Hufe)/ Zähne".
                ' Only item 45 "Ja" gives the second part alone, and neither gives an empty
                ' column.
                If GetResultRowMonitoringItem(oRows_Monitoring, 45, 11, "", False).Trim().ToLower() = "Ja".ToLower() Then
                    If strTemp.Trim() = "" Then
                        strTemp = "Knochenstücke/ Schalen (Hufe)/ Zähne"
                    Else
                        strTemp &= ", Knochenstücke/ Schalen (Hufe)/ Zähne"
                    End If
                End If
                strInfo.Append(GetResultItem(strTemp.Trim(), 55, "", True) & Properties.Trennzeichen)
                'BeobachtungDer Tierart
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 215, 22, "", True)}{Properties.Trennzeichen}")
                'Bemerkungen
                strInfo.Append($"{GetResultItem(strResult.ToString(), 0, "", True)}{Properties.Trennzeichen}")
                'Losung_Geruch_Frisch
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 50, 11, "", True)}{Properties.Trennzeichen}")
                ' Eight blank columns here, two more than the six that precede the coordinate
                ' block in most other branches.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                'Koordinatenerfassung_x
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                'Koordinatenerfassung_y
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                'Verortung_x
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                'Verortung_y
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                'Punktgenauigkeit
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                'Verortung_x_y
                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                'Punktgenauigkeit_x_y
                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                'Prozente_Kotabdeckung
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                'Anzahl_Min
                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Eleven trailing blank columns end the Losungsbeobachtung line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Gencheck: the combined column holds item 147 plus item 149, labelled "Genetikprobe
            ' genommen von".
            Case clsEnums.eAddInType.Gencheck

                strResult.Clear()
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 147, 0, "", False))

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 149, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Genetikprobe genommen von: {strTemp.Trim()}")
                End If

                ' Starts with items 100 and 98, which also appear near the start of several other
                ' branches, followed by an empty column.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 100, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 98, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' The location name is passed with 0 here, unlike the 255 used by Tierkot,
                ' Tierkadaver and Sichtbeobachtung.
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 155, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 154, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 153, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 152, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 151, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 150, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 215, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 148, 55, "", True)}{Properties.Trennzeichen}")
                ' The combined strResult text sits between items 148 and 146.
                strInfo.Append($"{GetResultItem(strResult.ToString(), 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 146, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 145, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 144, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 143, 55, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                ' The block form of If does the same as the single-line checks used for these sums
                ' in the other branches.
                If BaseFunctions.IsNumber(strTemp.Trim()) Then
                    intTemp += CInt(strTemp.Trim())
                End If
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then
                    intTemp += CInt(strTemp.Trim())
                End If
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then
                    intTemp += CInt(strTemp.Trim())
                End If
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then
                    intTemp += CInt(strTemp.Trim())
                End If
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")
                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)
                ' Five trailing blank columns end the Gencheck line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Stuetzpunkte: the combined column joins item 33 with items 27, 125 and 130, each
            ' prefixed by its own label.
            Case clsEnums.eAddInType.Stuetzpunkte

                strResult.Clear()
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 33, 0, "", False))

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 27, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Nach Abhäuten sichtbar: Krallenspuren: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 125, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Fotodokumentation vor Abhäuten: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 130, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Fotodokumentation nach Abhäuten: {strTemp.Trim()}")
                End If

                ' RW and HW come first, as in Losungsbeobachtung. strTemp is reset so that a
                ' missing value writes an empty column.
                strTemp = ""
                If dblRW.HasValue Then strTemp = dblRW.Value.ToString().Replace(",", ".")
                strInfo.Append(GetResultItem(strTemp.Trim(), 22, "", True) & Properties.Trennzeichen)
                strTemp = ""
                If dblHW.HasValue Then strTemp = dblHW.Value.ToString().Replace(",", ".")
                strInfo.Append(GetResultItem(strTemp.Trim(), 22, "", True) & Properties.Trennzeichen)


                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 100, 22, "", True)}{Properties.Trennzeichen}")
                ' Item 98 is passed with 23 here, while the other branches pass 22 or 55 for it.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 98, 23, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' The location name comes next, followed by item 123 and items 9 to 13.
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 123, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 9, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 10, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 11, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 12, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 13, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 14, 22, "", True)}{Properties.Trennzeichen}")

                ' Item 229 is preferred, and item 15 is used only when 229 is blank. The next
                ' column does the same with items 230 and 16.
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 229, 55, "", False)
                If strTemp.Trim() = "" Then strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 15, 55, "", False)
                strInfo.Append(GetResultItem(strTemp.Trim(), 55, "", True) & Properties.Trennzeichen)
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 230, 55, "", False)
                If strTemp.Trim() = "" Then strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 16, 55, "", False)
                strInfo.Append(GetResultItem(strTemp.Trim(), 55, "", True) & Properties.Trennzeichen)

                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 17, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 133, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 19, 55, "", True)}{Properties.Trennzeichen}")
                ' Items 233 and 232 are passed with 0, and item 231 with 255.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 233, 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 232, 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 231, 255, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 22, 255, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 23, 255, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 24, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 124, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 127, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 126, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 25, 255, "", True)}{Properties.Trennzeichen}")

                strTemp = ""
                ' Items 30 and 29 feed one column. Item 30 set to "Ja" writes "< 50%", and item 29
                ' set to "Ja" writes "> 50%"; because 29 is checked second, it wins when both are
                ' "Ja". Neither gives an empty column.
                If GetResultRowMonitoringItem(oRows_Monitoring, 30, 55, "", False).Trim().ToLower() = "Ja".Trim().ToLower() Then strTemp = "< 50%"
                If GetResultRowMonitoringItem(oRows_Monitoring, 29, 55, "", False).Trim().ToLower() = "Ja".Trim().ToLower() Then strTemp = "> 50%"
                strInfo.Append(GetResultItem(strTemp.Trim(), 55, "", True) & Properties.Trennzeichen)

                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 31, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 32, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 26, 255, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 28, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 21, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 129, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 128, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 36, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 35, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 93, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 164, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 163, 55, "", True)}{Properties.Trennzeichen}")
                ' The combined text column is followed by a blank, item 91 and two more blanks.
                strInfo.Append($"{GetResultItem(strResult.ToString(), 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 91, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 132, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 131, 55, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Eleven trailing blank columns end the Stuetzpunkte line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Riss: the combined column joins item 183 with items 190, 184 and 185, and most of
            ' the line's columns are blank.
            Case clsEnums.eAddInType.Riss

                strResult.Clear()
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 183, 0, "", False))

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 190, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Rissdatum (Beginn): {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 184, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Verursacher: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 185, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Gerissene Tiere: Weitere Bemerkungen: {strTemp.Trim()}")
                End If

                ' Items 100 and 98 are passed with 55 here, where most other branches use 22.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 100, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 98, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' The only Ortsbezeichnung column passed with 99.
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 99, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 188, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 189, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 186, 99, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 187, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 187, 55, "", True)}{Properties.Trennzeichen}")
                ' Thirty blank columns come before item 182.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' Items 182 and 181 are separated by two blanks, and two more blanks precede item
                ' 93.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 182, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 181, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 93, 55, "", True)}{Properties.Trennzeichen}")
                ' The combined text is followed by ten blanks and then items 180 and 179.
                strInfo.Append($"{GetResultItem(strResult.ToString(), 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 180, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 179, 55, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' After Anzahl_Min come two blanks, item 191 and then nineteen blanks to the end
                ' of the Riss line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 191, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' RissTat: the combined column joins item 173 with items 171, 174, 177 and 176, each
            ' with its label.
            Case clsEnums.eAddInType.RissTat

                strResult.Clear()
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 173, 0, "", False))

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 171, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Weitere Bemerkungen/ Einschätzung: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 174, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Platzierung: Wo?: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 177, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Platzierung: In Rissnähe?: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 176, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Gefunden: {strTemp.Trim()}")
                End If

                ' Opens with items 100 and 98, a blank and the location name.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 100, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 98, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 215, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 175, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' The combined text comes after item 175 and one blank.
                strInfo.Append(GetResultItem(strResult.ToString(), 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 172, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 170, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 169, 55, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Six trailing blank columns end the RissTat line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Besenderung: the combined column starts with item 210 and adds the labelled items
            ' 201, 202, 203, 206 and 207. It is passed with 255, whereas every other branch passes
            ' 0 for its combined column.
            Case clsEnums.eAddInType.Besenderung

                strResult.Clear()
                strResult.Append(GetResultRowMonitoringItem(oRows_Monitoring, 210, 0, "", False))

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 201, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Transpondernr: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 202, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Transponderort: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 203, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Halsband: Nr: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 206, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Halsband: Farbe: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 207, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Halsband: FarbeNr: {strTemp.Trim()}")
                End If

                ' Here the location name comes first, before items 211, 100 and 98.
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 211, 11, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 100, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 98, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 213, 11, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 214, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 212, 55, "", True)}{Properties.Trennzeichen}")
                ' Fifteen blank columns before item 209.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 209, 255, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' The combined text sits after two blanks and before item 208.
                strInfo.Append(GetResultItem(strResult.ToString(), 255, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 208, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 205, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 204, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 200, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 198, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 196, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 199, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 197, 22, "", True)}{Properties.Trennzeichen}")
                ' Twenty-eight blank columns after item 197, then items 195 and 93.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 195, 255, "", True)}{Properties.Trennzeichen}")
                ' Item 93 is passed with 155 here, while Riss and Stuetzpunkte pass 55 for it.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 93, 155, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 193, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 192, 22, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Eleven trailing blank columns end the Besenderung line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Spur: besides single items, this branch reads the monitoring rows directly to build
            ' the gait and spacing columns. It writes six slots each for the length, width and
            ' gait of the Lage 581 and 580 entries, six slots each for the Lage 579 entries, ten
            ' spacing values, their count and their average.
            Case clsEnums.eAddInType.Spur

                ' RW and HW use 30 as the second argument here, where Losungsbeobachtung and
                ' Stuetzpunkte use 22.
                strTemp = ""
                If dblRW.HasValue Then strTemp = dblRW.Value.ToString().Replace(",", ".")
                strInfo.Append(GetResultItem(strTemp.Trim(), 30, "", True) & Properties.Trennzeichen)
                strTemp = ""
                If dblHW.HasValue Then strTemp = dblHW.Value.ToString().Replace(",", ".")
                strInfo.Append(GetResultItem(strTemp.Trim(), 30, "", True) & Properties.Trennzeichen)

                ' The location name is fetched with False. Item 72, when not blank, is added in
                ' parentheses, or used alone when there is no name. For example, name "Waldweg"
                ' and item 72 "Nordrand" give "Waldweg (Nordrand)".
                strTemp = CStr(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 0, "", False))
                If GetResultRowMonitoringItem(oRows_Monitoring, 72, 0, "", False).Trim() <> "" Then
                    If strTemp.Trim() = "" Then
                        strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 72, 0, "", False).Trim()
                    Else
                        strTemp = strTemp & " (" & GetResultRowMonitoringItem(oRows_Monitoring, 72, 0, "", False).Trim() & ")"
                    End If
                End If
                ' The combined text goes through GetResultItem once more, this time with True.
                strInfo.Append(GetResultItem(strTemp.Trim(), 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 139, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 87, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

                ' Item 73 is joined with item 75 in the same way: "73 (75)" when both are set, or
                ' item 75 alone when item 73 is blank.
                strTemp = ""
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 73, 0, "", False)
                If GetResultRowMonitoringItem(oRows_Monitoring, 75, 0, "", False).Trim() <> "" Then
                    If strTemp.Trim() = "" Then
                        strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 75, 0, "", False).Trim()
                    Else
                        strTemp = strTemp & " (" & GetResultRowMonitoringItem(oRows_Monitoring, 75, 0, "", False).Trim() & ")"
                    End If
                End If
                strInfo.Append(GetResultItem(strTemp.Trim(), 55, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 74, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 76, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 77, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 78, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 79, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 80, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 85, 55, "", True)}{Properties.Trennzeichen}")

                'Gangarten mit Lage 580 und 581
                For Each oRowMonitoring As DataRow In oRows_Monitoring
                    ' Only monitoring rows with ID_Parameter 81 are considered; NZ turns a null
                    ' into 0, so rows without a parameter are skipped.
                    If clsGlobalFunctions.NZ(oRowMonitoring("ID_Parameter"), 0) <> 81 Then Continue For
                    ' Data_2 selects the group: 580 and 581 are collected together in this pass,
                    ' and 579 in a second pass below. The row order of oRows_Monitoring decides
                    ' the slot order.
                    Select Case clsGlobalFunctions.NZ(oRowMonitoring("Data_2"), 0)
                        Case 580, 581
                            ' A fresh structure per row, so each list entry holds only this row's
                            ' values.
                            oGangart = New udtGangart
                            ' Data_1 becomes a string, "0" when null, and is later compared with
                            ' "133" to "136".
                            oGangart.Gangart = CStr(clsGlobalFunctions.NZ(oRowMonitoring("Data_1"), 0))
                            oGangart.Lage = CInt(clsGlobalFunctions.NZ(oRowMonitoring("Data_2"), 0))
                            oGangart.Breite = CInt(clsGlobalFunctions.NZ(oRowMonitoring("Data_3"), 0))
                            oGangart.Laenge = CInt(clsGlobalFunctions.NZ(oRowMonitoring("Data_4"), 0))
                            ' Entries are added without limit, but only the first six are written.
                            ' A seventh or later entry of the same pass does not appear in the
                            ' line.
                            lstGangarten.Add(oGangart)
                    End Select
                Next

                ' Each of the four loops writes exactly six columns. A slot past the end of the
                ' list stays empty, and a slot whose entry has the other Lage gets "0". With
                ' entries [581 (Laenge 120, Breite 10), 580 (Laenge 110, Breite 9)], the
                ' 581-length slots read 120, 0 and four empties, and the 580-length slots read 0,
                ' 110 and four empties.
                For i As Integer = 0 To 5
                    strTemp = ""
                    ' Count > i guards the index: with three entries, slots 0 to 2 are filled and
                    ' slots 3 to 5 stay empty.
                    If lstGangarten.Count > i Then
                        If lstGangarten(i).Lage = 581 Then
                            strTemp = CStr(lstGangarten(i).Laenge)
                        Else
                            strTemp = "0"
                        End If
                    End If
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                ' Width slots for Lage 581, following the same rule: Breite for 581 entries, "0"
                ' for 580 entries, and empty past the end of the list.
                For i As Integer = 0 To 5
                    strTemp = ""
                    If lstGangarten.Count > i Then
                        If lstGangarten(i).Lage = 581 Then
                            strTemp = CStr(lstGangarten(i).Breite)
                        Else
                            strTemp = "0"
                        End If
                    End If
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                ' Length slots for the Lage 580 entries, with "0" where the entry at that index
                ' has Lage 581.
                For i As Integer = 0 To 5
                    strTemp = ""
                    If lstGangarten.Count > i Then
                        If lstGangarten(i).Lage = 580 Then
                            strTemp = CStr(lstGangarten(i).Laenge)
                        Else
                            strTemp = "0"
                        End If
                    End If
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                ' Width slots for the Lage 580 entries, with the same "0" placeholder for 581
                ' entries.
                For i As Integer = 0 To 5
                    strTemp = ""
                    If lstGangarten.Count > i Then
                        If lstGangarten(i).Lage = 580 Then
                            strTemp = CStr(lstGangarten(i).Breite)
                        Else
                            strTemp = "0"
                        End If
                    End If
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                ' Gait-name slots for the same six entries: codes "133" to "136" become Schritt,
                ' Trab(G), Trab(S) and Galopp. Any other code, including the "0" that a null
                ' Data_1 produces, leaves the slot empty.
                For i As Integer = 0 To 5
                    strTemp = ""
                    If lstGangarten.Count > i Then
                        Select Case lstGangarten(i).Gangart
                            Case CStr(133)
                                strTemp = "Schritt"
                            Case CStr(134)
                                strTemp = "Trab(G)"
                            Case CStr(135)
                                strTemp = "Trab(S)"
                            Case CStr(136)
                                strTemp = "Galopp"
                        End Select
                    End If
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                'Gangarten mit Lage 579
                lstGangarten.Clear()
                ' Second pass over the cleared list, taking only rows whose Data_2 is 579; the
                ' 580/581 entries no longer affect these slots.
                For Each oRowMonitoring As DataRow In oRows_Monitoring
                    If clsGlobalFunctions.NZ(oRowMonitoring("ID_Parameter"), 0) <> 81 Then Continue For
                    Select Case clsGlobalFunctions.NZ(oRowMonitoring("Data_2"), 0)
                        Case 579
                            oGangart = New udtGangart
                            oGangart.Gangart = CStr(clsGlobalFunctions.NZ(oRowMonitoring("Data_1"), 0))
                            oGangart.Lage = CInt(clsGlobalFunctions.NZ(oRowMonitoring("Data_2"), 0))
                            oGangart.Breite = CInt(clsGlobalFunctions.NZ(oRowMonitoring("Data_3"), 0))
                            oGangart.Laenge = CInt(clsGlobalFunctions.NZ(oRowMonitoring("Data_4"), 0))
                            lstGangarten.Add(oGangart)
                    End Select
                Next

                ' No "0" placeholder is needed here because every entry in this list has Lage 579.
                ' The first six entries give their length, and the remaining slots stay empty.
                For i As Integer = 0 To 5
                    strTemp = ""
                    If lstGangarten.Count > i Then strTemp = CStr(lstGangarten(i).Laenge)
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                ' Width slots for the Lage 579 entries.
                For i As Integer = 0 To 5
                    strTemp = ""
                    If lstGangarten.Count > i Then strTemp = CStr(lstGangarten(i).Breite)
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                ' Gait names for the Lage 579 entries, using the same code-to-name mapping as
                ' above.
                For i As Integer = 0 To 5
                    strTemp = ""
                    If lstGangarten.Count > i Then
                        Select Case lstGangarten(i).Gangart
                            Case CStr(133)
                                strTemp = "Schritt"
                            Case CStr(134)
                                strTemp = "Trab(G)"
                            Case CStr(135)
                                strTemp = "Trab(S)"
                            Case CStr(136)
                                strTemp = "Galopp"
                        End Select
                    End If
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                'Abstände der Gangart
                intGangart_Abstand_Summe = 0
                ' Spacing values come from monitoring rows with ID_Parameter 85 and ID_Referenz
                ' 134 whose Wert passes IsNumber, taken in row order. Each accepted value is both
                ' stored in the list and added to the sum.
                For Each oRowMonitoring As DataRow In oRows_Monitoring
                    If clsGlobalFunctions.NZ(oRowMonitoring("ID_Parameter"), 0) <> 85 Then Continue For
                    Select Case clsGlobalFunctions.NZ(oRowMonitoring("ID_Referenz"), 0)
                        Case 134
                            ' A null Wert becomes "" before the check. Non-numeric values are
                            ' skipped and count towards neither the sum nor the count.
                            If BaseFunctions.IsNumber(clsGlobalFunctions.NZ(oRowMonitoring("Wert"), "").ToString().Trim()) Then
                                ' The trimmed Wert string is converted twice, once for the list
                                ' and once for the sum, so both always receive the same integer.
                                lstGangartAbstaende.Add(CInt(clsGlobalFunctions.NZ(oRowMonitoring("Wert"), "").ToString().Trim()))
                                intGangart_Abstand_Summe += CInt(clsGlobalFunctions.NZ(oRowMonitoring("Wert"), "").ToString().Trim())
                            End If
                    End Select
                Next

                ' Ten spacing columns. Values past the tenth are not written, but they still count
                ' in the count and the average below.
                For i As Integer = 0 To 9
                    strTemp = ""
                    If lstGangartAbstaende.Count > i Then strTemp = CStr(lstGangartAbstaende(i))
                    strInfo.Append(GetResultItem(strTemp, 7, "", True) & Properties.Trennzeichen)
                Next

                ' Count of all accepted spacing values; for example, 12 values give 12 even though
                ' only ten columns show them.
                strInfo.Append(GetResultItem(CStr(lstGangartAbstaende.Count), 7, "", True) & Properties.Trennzeichen)
                If lstGangartAbstaende.Count > 0 Then
                    ' The / operator yields a Double, and CInt rounds it with banker's rounding.
                    ' For example, 120, 130 and 135 give 385 / 3 = 128.33 and write 128; 10 and 15
                    ' give 12.5 and write 12, the nearest even integer. The Count > 0 check keeps
                    ' a zero division away from CInt, which would otherwise fail on the result.
                    strInfo.Append(GetResultItem(CStr(CInt(intGangart_Abstand_Summe / lstGangartAbstaende.Count)), 7, "", True) & Properties.Trennzeichen)
                Else
                    ' With no accepted values, the average column is empty while the count column
                    ' above shows 0.
                    strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                End If

                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' Item 142 is passed with 0, and items 141 and 140 below it with 75.
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 142, 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 86, 55, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 141, 75, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 140, 75, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Five trailing blank columns end the Spur line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

            ' Fotofallen: the combined column is built only from the labelled items 158, 165 and
            ' 168. With no unlabelled first value, the first non-blank item starts the text
            ' without a separator.
            Case clsEnums.eAddInType.Fotofallen

                strResult.Clear()

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 158, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"IZW-Protokoll: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 165, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Fotodokumentation: {strTemp.Trim()}")
                End If

                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 168, 0, "", False)
                If strTemp.Trim() <> "" Then
                    If strResult.Length > 0 Then strResult.Append(";")
                    strResult.Append($"Anzeige am: {strTemp.Trim()}")
                End If

                ' The location name comes first, followed by the time of day.
                strInfo.Append(GetResultItem(CStr(clsGlobalFunctions.NZ((oRow("Ortsbezeichnung")), "")), 0, "", True) & Properties.Trennzeichen)

                'Uhrzeit
                strTemp = ""
                If datDatum.HasValue Then
                    ' The time comes from the same Datum as the KB-Datum column, formatted as
                    ' 24-hour HH:mm.
                    strTemp = datDatum.Value.ToString("HH:mm")
                    ' A date without a time reads as midnight, so "00:00" is treated as no time
                    ' and written empty; this also blanks an entry made exactly at midnight. For
                    ' example, 14:05 gives "14:05", and a bare date gives "".
                    If strTemp.Trim() = "00:00" Then strTemp = ""
                End If
                ' Passed with 99, and empty whenever Datum is missing.
                strInfo.Append(GetResultItem(strTemp, 99, "", True) & Properties.Trennzeichen)

                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 100, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 98, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 159, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                ' The combined text comes after item 159 and a blank, and before items 167, 160
                ' and 166.
                strInfo.Append($"{GetResultItem(strResult.ToString(), 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 167, 255, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 160, 255, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 166, 0, "", True)}{Properties.Trennzeichen}")
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 216, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 161, 55, "", True)}{Properties.Trennzeichen}")
                ' Fifty-seven blank columns before items 157 and 156.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 157, 22, "", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 156, 99, "", True)}{Properties.Trennzeichen}")
                ' Six blank columns before the coordinate block.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 218, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 219, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "0", True)}{Properties.Trennzeichen}")
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "0", True)}{Properties.Trennzeichen}")

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 222, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)

                intTemp = 0
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 223, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strTemp = GetResultRowMonitoringItem(oRows_Monitoring, 224, 9, "", False)
                If BaseFunctions.IsNumber(strTemp.Trim()) Then intTemp += CInt(strTemp.Trim())
                strInfo.Append(GetResultItem(intTemp.ToString(), 9, "", True) & Properties.Trennzeichen)
                strInfo.Append($"{GetResultRowMonitoringItem(oRows_Monitoring, 226, 9, "", True)}{Properties.Trennzeichen}")

                strTemp = CStr(clsGlobalFunctions.NZ((oRow("Anzahl_Min")), "0"))
                If Not BaseFunctions.IsNumber(strTemp.Trim()) Then strTemp = "0"
                strInfo.Append(GetResultItem(strTemp.Trim(), 9, "", True) & Properties.Trennzeichen)

                ' Fourteen trailing blank columns end the Fotofallen line.
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)
                strInfo.Append(GetResultItem("", 0, "", True) & Properties.Trennzeichen)

        End Select

        ' The whole line is written in one call after the Select, with vbNewLine added and append
        ' mode set to True, so earlier lines stay in the file. Every column, the last included,
        ' ends with Properties.Trennzeichen, so each line ends with a separator before the line
        ' break. The file is opened again for every record, at the path GetFilePath builds from
        ' the stored name.
        My.Computer.FileSystem.WriteAllText(GetFilePath(strFileName), $"{strInfo.ToString()}{vbNewLine}", True, System.Text.Encoding.UTF8)

    End Sub

End Class
