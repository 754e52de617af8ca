' Converts one bird observation into derived forms. It assigns a location with or without keeping
' the current coordinates, and loads the record's ring-number aliases and nest references from the
' database into the sorted lists _ListAlias and _ListVerweise. It also builds a checklist item
' with BirdBase codes and merged remarks, builds a two-column Feld/Wert summary table held in
' _DataTableZusammenfassung, inserts a nest reference row, and stores age, sex and find type on
' another observation. The two loaders and the summary builder each discard their earlier result
' before rebuilding, so calling them again never accumulates stale entries.
Imports System.Text

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components


Partial Public Class clsBirdBaseBeobachtung
    ''' <summary>
    ''' Returns False without changing anything when the new location GUID is empty, otherwise True.
    ''' CoordsLocked decides whether the record takes the location's coordinates or keeps its own.
    ''' </summary>
    Public Function SetOrt(ByVal New_GUID_Ort As String,
                           Optional ByVal CoordsLocked As Boolean = False) As Boolean

        If GUID_Empty(New_GUID_Ort) Then Return False
        GUID_Ort = New_GUID_Ort
        ' An existing location name is kept. The name is copied from Ort only when the current one
        ' is blank or whitespace, and Ort is read only after GUID_Ort has been assigned.
        If Ortsbezeichnung.Trim = "" Then Ortsbezeichnung = Ort.Ortsbezeichnung
        ' Taking the location's coordinates also resets the direction and distance vectors to 0
        ' and copies the location's tolerance ID.
        If Not CoordsLocked Then
            xWGS84 = Ort.xWGS84
            yWGS84 = Ort.yWGS84
            Vector_Grad = 0
            Vector_Meter = 0
            ID_Toleranz = Ort.ID_Toleranz
        Else
            ' Locked coordinates are passed back through SetKoords unchanged, so the record keeps
            ' its current x/y and tolerance.
            SetKoords(xWGS84, yWGS84, ID_Toleranz)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the alias list for this record from tblRingnummerAlias, keyed by alias GUID.
    ''' </summary>
    Private Sub SetRingnummerAlias()

        Dim oDataset As DataSet
        Dim oRow As DataRow
        Dim oRingnummerAlias As clsRingnummerAlias

        Dim sSQL As New StringBuilder

        ' The list is replaced before the early exits, so a missing application object or an empty
        ' GUID_Daten leaves an empty list rather than the previous record's aliases.
        _ListAlias = New SortedList(Of String, clsRingnummerAlias)

        If _App Is Nothing Then Exit Sub
        If GUID_Empty(GUID_Daten) Then Exit Sub

        sSQL.Append("SELECT GUID_RingnummerAlias AS GUID_RingnummerAlias FROM tblRingnummerAlias ")
        sSQL.Append("WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " AND ")
        ' Only the Umberingung, Zusatzring and Neuberingung alias types are loaded; other types
        ' never reach the list.
        sSQL.Append("ID_AliasTyp IN (" & clsEnums.eAliasTyp.Umberingung & "," & clsEnums.eAliasTyp.Zusatzring & "," & clsEnums.eAliasTyp.Neuberingung & ")")

        oDataset = _App.Database.GetDataset(sSQL.ToString)

        For Each oRow In oDataset.Tables(0).Rows
            oRingnummerAlias = New clsRingnummerAlias(_App, NZ(oRow("GUID_RingnummerAlias"), "").ToString)
            ' An alias is skipped only when all three of ring number, ring series and Zentrale
            ' equal the record's own ring. This keeps the bird's current ring out of its own alias
            ' list.
            If oRingnummerAlias.Alias_Ringnummer = Ringnummer And oRingnummerAlias.Alias_Ringserie = Ringserie And oRingnummerAlias.Alias_Zentrale = Zentrale Then Continue For
            ' SortedList.Add throws on a duplicate key, and a NULL GUID becomes the key "". Later
            ' loops over ListAlias.Keys therefore see aliases in GUID text order, not query order.
            _ListAlias.Add(NZ(oRow("GUID_RingnummerAlias"), "").ToString, oRingnummerAlias)
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the nest reference list from tblNestVerweise for GUID_Nest, keyed by reference
    ''' GUID. The list is reset first, so an empty GUID_Nest leaves it empty.
    ''' </summary>
    Private Sub SetVerweise()

        Dim oDataset As DataSet
        Dim oRow As DataRow
        Dim oNestVerweis As clsNestVerweis

        _ListVerweise = New SortedList(Of String, clsNestVerweis)

        If _App Is Nothing Then Exit Sub
        If GUID_Empty(GUID_Nest) Then Exit Sub

        oDataset = _App.Database.GetDataset("SELECT GUID_Verweis AS GUID_Verweis FROM tblNestVerweise WHERE GUID_Nest=" & FormatGUID(GUID_Nest, _App.Database.OLEDBConnection, ",", True))

        For Each oRow In oDataset.Tables(0).Rows
            oNestVerweis = New clsNestVerweis(_App, NZ(oRow("GUID_Verweis"), "").ToString)
            ' Each row becomes its own clsNestVerweis built from the GUID. A repeated GUID makes
            ' Add throw.
            _ListVerweise.Add(NZ(oRow("GUID_Verweis"), "").ToString, oNestVerweis)
        Next

    End Sub

    ''' <summary>
    ''' Fills a clsKontrolllisteItem with checklist values. Lookup IDs are turned into BirdBase
    ''' codes, numbers are formatted with a comma decimal separator, and remarks are combined from
    ''' the free text, the aliases, the special mark, the nest references and the correction
    ''' information.
    ''' </summary>
    Private Function GetKontrolllisteItem() As clsKontrolllisteItem

        Dim oKontrolllisteItem As clsKontrolllisteItem = Nothing
        Dim KorrekturInformationen As List(Of clsKorrekturInformationenItem)
        Dim oKreisSchluessel As clsRegionMappingDaten = Nothing

        Dim sTemp As String = ""
        Dim nPosition As Integer = 0

        Dim sBuilder As New StringBuilder

        Dim sBeringungAlsUmberingung As String = ""

        oKontrolllisteItem = New clsKontrolllisteItem

        With oKontrolllisteItem
            .GUID_Daten = GUID_Daten
            .GUID_Beobachter = GUID_Beobachter
            .RingnummerText = RingnummerText(True, False)

            ' An ID_Art of 0 or below leaves both species fields as empty strings instead of
            ' looking up species data.
            If ID_Art > 0 Then
                .Art_Kuerzel = _App.NetObjects.ArtData.ArtData(ID_Art).Art_Kuerzel_BirdBase
                .Art_Deutsch = _App.NetObjects.ArtData.ArtData(ID_Art).Art_German
            Else
                .Art_Kuerzel = ""
                .Art_Deutsch = ""
            End If
            ' Sex is set only for male or female; any other ID leaves Geschlecht at the item's
            ' default.
            If ID_Geschlecht = clsEnums.eGeschlecht.Maennlich Then .Geschlecht = "M"
            If ID_Geschlecht = clsEnums.eGeschlecht.Weiblich Then .Geschlecht = "F"
            .Alter = _App.NetObjects.BirdBaseMapping.Get_Alterscode(ID_Alter)
            ' Values above 10000 are rounded to whole numbers. Smaller values get one decimal, and
            ' the Replace turns a period into a comma: 12.34 becomes "12,3". Math.Round rounds a
            ' midpoint to even.
            If Gewicht.HasValue Then
                If Gewicht.Value > 10000 Then
                    .Gewicht = Math.Round(Gewicht.Value, 0)
                Else
                    .Gewicht = Gewicht.Value.ToString("0.0").Replace(".", ",")
                End If
            End If
            If Fluegellaenge.HasValue Then .Fluegellaenge = Fluegellaenge.Value.ToString("0.0").Replace(".", ",")
            If Teilfederlaenge.HasValue Then .Teilfederlaenge = Teilfederlaenge.Value.ToString("0.0").Replace(".", ",")
            ' Each of the four status codes, the find condition and the find cause falls back to
            ' "0" when the mapping returns blank, so these fields are never empty.
            sTemp = _App.NetObjects.BirdBaseMapping.Get_BStatCode1(ID_BStatus_1)
            If sTemp.Trim = "" Then sTemp = "0"
            .BStatus_1 = sTemp
            sTemp = _App.NetObjects.BirdBaseMapping.Get_BStatCode2(ID_BStatus_2)
            If sTemp.Trim = "" Then sTemp = "0"
            .BStatus_2 = sTemp
            sTemp = _App.NetObjects.BirdBaseMapping.Get_BStatCode3(ID_BStatus_3)
            If sTemp.Trim = "" Then sTemp = "0"
            .BStatus_3 = sTemp
            sTemp = _App.NetObjects.BirdBaseMapping.Get_BStatCode4(ID_BStatus_4)
            If sTemp.Trim = "" Then sTemp = "0"
            .BStatus_4 = sTemp
            sTemp = _App.NetObjects.BirdBaseMapping.Get_FundzustandCode(ID_Fundzustand)
            If sTemp.Trim = "" Then sTemp = "0"
            .Fundzustand = sTemp
            sTemp = _App.NetObjects.BirdBaseMapping.Get_FundursacheCode(ID_Fundursache)
            If sTemp.Trim = "" Then sTemp = "0"
            .Fundursache = sTemp
            If Datum.HasValue Then .Datum = Datum.Value.ToString("dd.MM.yyyy")
            .Aktenzeichen = Aktenzeichen
            ' This overwrites the date set a few lines above. The time is appended only when hour
            ' or minute is non-zero, so 14:05 gives "dd.MM.yyyy 14:05", while an observation at
            ' exactly 00:00 shows the date alone.
            If Datum.HasValue Then
                If Datum.Value.Hour > 0 Or Datum.Value.Minute > 0 Then
                    .Datum = Datum.Value.ToString("dd.MM.yyyy") & " " & Datum.Value.ToString("HH:mm")
                Else
                    .Datum = Datum.Value.ToString("dd.MM.yyyy")
                End If
            End If
            .Herkunft = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kuerzel", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(GUID_Herkunft, _App.Database.OLEDBConnection, ",", True)), "")
            ' A valid location GUID takes the district from the first Kreis region valid at Datum
            ' and the place name from tblGeometrie. Without one, both are parsed from the
            ' free-text Ortsbezeichnung.
            If IsGUID(GUID_Ort) Then
                oKreisSchluessel = _App.NetObjects.Functions.GetFirstRegion_Datum(_App, GUID_Ort, clsEnums.eRegionTyp.Kreis, Datum, Nothing)
                If oKreisSchluessel IsNot Nothing Then .Kreisschluessel = oKreisSchluessel.Kuerzel
                .Ort = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
            Else
                sTemp = Ortsbezeichnung
                nPosition = sTemp.IndexOf("(Kreis:")
                If nPosition > -1 Then
                    ' The offset 7 skips the characters of "(Kreis:", and every ")" is removed.
                    ' "Musterdorf (Kreis: AB)" gives district "AB" and place "Musterdorf". Without
                    ' the marker the whole text becomes Ort and the district is blank.
                    .Kreisschluessel = sTemp.Substring(nPosition + 7).Replace(")", "").Trim
                    .Ort = sTemp.Substring(0, nPosition).Trim
                Else
                    .Kreisschluessel = ""
                    .Ort = sTemp
                End If
            End If

            ' Distance and direction are filled only when Vector_Meter is positive; zero or
            ' negative leaves both unset.
            Select Case Vector_Meter
                Case > 0
                    Select Case Vector_Meter
                        ' Anything under 1000 m is shown as "1 km", so 250 m reads "1 km". Larger
                        ' values are rounded to whole kilometres with midpoint-to-even: 2500 m
                        ' gives "2 km" and 2600 m gives "3 km".
                        Case < 1000
                            .Entfernung = "1 km"
                        Case Else
                            .Entfernung = Math.Round((Vector_Meter / 1000), 0) & " km"
                    End Select
                    .Richtung = _App.NetObjects.GISFunctions.GetDirectionText(Vector_Grad)
            End Select

            ' The special mark is the type code followed directly by the content code, with no
            ' separator.
            .Sonderkennzeichen = _App.NetObjects.BirdBaseMapping.Get_SKArtCode(ID_ArtSonderkennzeichen) & _App.NetObjects.BirdBaseMapping.Get_SKInhaltCode(ID_InhaltSonderkennzeichen)

            .GUID_Daten = GUID_Daten
            .Zentrale = Zentrale
            .Ringserie = Ringserie
            .Ringnummer = Ringnummer

            sBeringungAlsUmberingung = ""
            ' For a re-ringing find, the ring fields are replaced by the ring of each Umberingung
            ' alias. If there are several, the last one in GUID key order wins. The "U: " note
            ' uses RingnummerText of the record itself, not the alias ring.
            Select Case ID_FundTyp
                Case clsEnums.eFundTyp.Umberingung
                    For Each sAliasGUID As String In ListAlias.Keys
                        Select Case ListAlias(sAliasGUID).ID_AliasTyp
                            Case clsEnums.eAliasTyp.Umberingung
                                .Zentrale = ListAlias(sAliasGUID).Alias_Zentrale
                                .Ringserie = ListAlias(sAliasGUID).Alias_Ringserie
                                .Ringnummer = ListAlias(sAliasGUID).Alias_Ringnummer
                                sBeringungAlsUmberingung = "U: " & RingnummerText(True, False)
                        End Select
                    Next
            End Select
            ' Either marker is removed only when it is present. That path also upper-cases the
            ' whole series text; otherwise the series keeps its case.
            If .Ringserie.ToUpper.Contains("K.A.") Then .Ringserie = .Ringserie.ToUpper.Replace("K.A.", "").Trim
            If .Ringserie.ToUpper.Contains("R.U.") Then .Ringserie = .Ringserie.ToUpper.Replace("R.U.", "").Trim
            ' Coordinates are written y first, then x, separated by a single space.
            .Koordinaten = yWGS84Text(True) & " " & xWGS84Text(True)

            ' Remarks are joined in this order: free text, the U: note, each Z: additional ring,
            ' the K: special mark, then the nest references. A ", " is inserted only when text is
            ' already present, so empty parts add no separators.
            sBuilder.Clear()
            sBuilder.Append(Bemerkung)
            If sBeringungAlsUmberingung.Trim <> "" Then
                If sBuilder.Length > 0 Then sBuilder.Append(", ")
                sBuilder.Append(sBeringungAlsUmberingung)
            End If
            For Each sAliasGUID As String In ListAlias.Keys
                Select Case ListAlias(sAliasGUID).ID_AliasTyp
                    Case clsEnums.eAliasTyp.Zusatzring
                        If sBuilder.Length > 0 Then sBuilder.Append(", ")
                        sBuilder.Append("Z: " & ListAlias(sAliasGUID).AliasRingnummerText(True))
                End Select
            Next
            sTemp = SonderkennzeichenText(clsEnums.eSprache.German)
            If sTemp.Trim <> "" Then
                If sBuilder.Length > 0 Then sBuilder.Append(", ")
                sBuilder.Append("K: " & sTemp)
            End If
            sTemp = NestverweiseText(False)
            If sTemp.Trim <> "" Then
                If sBuilder.Length > 0 Then sBuilder.Append(", ")
                sBuilder.Append(sTemp)
            End If
            .Bemerkungen = sBuilder.ToString

            ' Correction information entries are joined as their enum descriptions, separated by
            ' ", ". No entries give an empty string.
            sBuilder.Clear()
            KorrekturInformationen = GetKorrekturInformationen()
            For Each oKorrekturInformationen As clsKorrekturInformationenItem In KorrekturInformationen
                If sBuilder.Length > 0 Then sBuilder.Append(", ")
                sBuilder.Append(clsEnums.GetEnumDescription(oKorrekturInformationen.ID_KorrekturTyp))
            Next
            .KorrekturInformationen = sBuilder.ToString

        End With

        Return oKontrolllisteItem

    End Function

    ''' <summary>
    ''' Builds the Feld/Wert summary shown for the record; CheckRoundSekunde is passed through to
    ''' the coordinate text. Rows come in a fixed order, and many are added even when their value
    ''' stays empty.
    ''' </summary>
    Private Function GetDataTableZusammenfassung(ByVal CheckRoundSekunde As Boolean) As DataTable

        Dim oRow As DataRow
        Dim sBuilder As New StringBuilder
        Dim sZusatz As String = ""
        Dim oOrt As clsOrt = Nothing
        Dim oRegion As clsRegionMappingDaten = Nothing

        ' The returned table is the same instance held in the field. The next call disposes it, so
        ' a caller must not keep it across calls.
        If _DataTableZusammenfassung IsNot Nothing Then _DataTableZusammenfassung.Dispose()
        _DataTableZusammenfassung = Nothing

        _DataTableZusammenfassung = New DataTable
        With _DataTableZusammenfassung
            .Columns.Add("Feld", Type.GetType("System.String"))
            .Columns.Add("Wert", Type.GetType("System.String"))

            ' The clsOrt is created from GUID_Ort before any check. It is used only inside the
            ' block below that requires Ort to be set.
            oOrt = New clsOrt(_App, GUID_Ort, False)

            oRow = _DataTableZusammenfassung.NewRow
            Select Case ID_FundTyp
                Case clsEnums.eFundTyp.Beringung
                    oRow("Feld") = "Beringer"
                Case Else
                    oRow("Feld") = "Finder"
            End Select
            oRow("Wert") = Beobachter
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Datum/Uhrzeit"
            ' The date row is always added, but it gets a value only for a valid date. The time
            ' follows the same 00:00 rule as the checklist item, and a non-blank accuracy text is
            ' appended in parentheses.
            If IsDate(Datum) Then
                sBuilder.Clear()
                If Datum.Value.Hour > 0 Or Datum.Value.Minute > 0 Then
                    sBuilder.Append(Datum.Value.ToString("dd.MM.yyyy") & " " & Datum.Value.ToString("HH:mm"))
                Else
                    sBuilder.Append(Datum.Value.ToString("dd.MM.yyyy"))
                End If
                sZusatz = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, NZ(ID_GenauigkeitDatum, ""), clsEnums.eSprache.German)
                If sZusatz.Trim <> "" Then
                    sBuilder.Append(" (" & sZusatz & ")")
                End If
                oRow("Wert") = sBuilder.ToString
            End If
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Programm"
            oRow("Wert") = Herkunft
            .Rows.Add(oRow)

            ' All location rows are skipped as a group when Ort is Nothing, including district,
            ' regions, direction, distance and coordinates.
            If Ort IsNot Nothing Then

                oRow = _DataTableZusammenfassung.NewRow
                Select Case ID_FundTyp
                    Case clsEnums.eFundTyp.Beringung
                        oRow("Feld") = "Beringungsort"
                    Case Else
                        oRow("Feld") = "Fundort"
                End Select
                oRow("Wert") = Ort.Ortsbezeichnung
                .Rows.Add(oRow)
                ' The extra Ortsbezeichnung row appears only when the record's own name is
                ' non-blank and differs from the location's name after trimming and ignoring case.
                If Ortsbezeichnung.Trim <> "" And Ort.Ortsbezeichnung.Trim.ToLower <> Ortsbezeichnung.Trim.ToLower Then
                    oRow = _DataTableZusammenfassung.NewRow
                    oRow("Feld") = "Ortsbezeichnung"
                    oRow("Wert") = Ortsbezeichnung
                    .Rows.Add(oRow)
                End If

                ' The Kreis, Bundesland, Land and EURING-Region rows are each added even when no
                ' region is valid at Datum. In that case Wert stays unset.
                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Kreis"
                oRegion = oOrt.FirstRegion_Datum(clsEnums.eRegionTyp.Kreis, Datum)
                If oRegion IsNot Nothing Then oRow("Wert") = oRegion.Region
                .Rows.Add(oRow)
                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Bundesland"
                oRegion = oOrt.FirstRegion_Datum(clsEnums.eRegionTyp.Bundesland, Datum)
                If oRegion IsNot Nothing Then oRow("Wert") = oRegion.Region
                .Rows.Add(oRow)
                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Land"
                oRegion = oOrt.FirstRegion_Datum(clsEnums.eRegionTyp.Land, Datum)
                If oRegion IsNot Nothing Then oRow("Wert") = oRegion.Region
                .Rows.Add(oRow)
                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "EURING-Region"
                oRegion = oOrt.FirstRegion_Datum(clsEnums.eRegionTyp.EuringRegion, Datum)
                If oRegion IsNot Nothing Then oRow("Wert") = oRegion.Region
                .Rows.Add(oRow)

                ' A ringing record has no previous position, so direction and distance rows are
                ' added with empty values. For finds they show Flugrichtung and Flugstrecke.
                If ID_FundTyp = clsEnums.eFundTyp.Beringung Then
                    oRow = _DataTableZusammenfassung.NewRow
                    oRow("Feld") = "Richtung"
                    oRow("Wert") = ""
                    .Rows.Add(oRow)
                    oRow = _DataTableZusammenfassung.NewRow
                    oRow("Feld") = "Entfernung"
                    oRow("Wert") = ""
                    .Rows.Add(oRow)
                Else
                    oRow = _DataTableZusammenfassung.NewRow
                    oRow("Feld") = "Richtung"
                    oRow("Wert") = Flugrichtung
                    .Rows.Add(oRow)
                    oRow = _DataTableZusammenfassung.NewRow
                    oRow("Feld") = "Entfernung"
                    oRow("Wert") = Flugstrecke
                    .Rows.Add(oRow)
                End If

                sBuilder.Clear()
                sBuilder.Append(yWGS84Text(CheckRoundSekunde) & " " & xWGS84Text(CheckRoundSekunde))
                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Koordinaten"
                oRow("Wert") = sBuilder.ToString
                .Rows.Add(oRow)

            End If

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Art"
            If ID_Art = 0 Then
                oRow("Wert") = ""
            Else
                oRow("Wert") = _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText_BirdBase
            End If
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Alter"
            oRow("Wert") = Alter
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Geschlecht"
            oRow("Wert") = Geschlecht
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Gewicht"
            ' The weight, partial feather length and wing length rows are always present. They get
            ' a value with its unit only when the number is greater than 0.
            If IsNumber(Gewicht) Then
                If Gewicht > 0 Then
                    oRow("Wert") = Gewicht & " g"
                End If
            End If
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Teilfederlänge"
            If IsNumber(Teilfederlaenge) Then
                If Teilfederlaenge > 0 Then oRow("Wert") = Teilfederlaenge & " mm"
            End If
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Flügellänge"
            If IsNumber(Fluegellaenge) Then
                If Fluegellaenge > 0 Then oRow("Wert") = Fluegellaenge & " mm"
            End If
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Brutnummer"
            oRow("Wert") = Brutnummer
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Zusatzberingung"
            ' For ringing records the additional-ring and re-ringing rows are added but left
            ' empty.
            If ID_FundTyp <> clsEnums.eFundTyp.Beringung Then
                oRow("Wert") = Zusatzberingungen
            End If
            .Rows.Add(oRow)
            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Umberingung"
            If ID_FundTyp <> clsEnums.eFundTyp.Beringung Then
                oRow("Wert") = Umberingungen
            End If
            .Rows.Add(oRow)

            ' A ringing record gets a single Status row: the texts of the non-zero status IDs
            ' joined by ", ", with blank texts left out. A find instead gets separate rows for
            ' condition, cause and status.
            If ID_FundTyp = clsEnums.eFundTyp.Beringung Then
                sBuilder.Clear()
                If ID_BStatus_1 <> 0 Then
                    sZusatz = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_1, clsEnums.eSprache.German)
                    If sZusatz.Trim <> "" Then
                        If sBuilder.Length > 0 Then sBuilder.Append(", ")
                        sBuilder.Append(sZusatz)
                    End If
                End If
                If ID_BStatus_2 <> 0 Then
                    sZusatz = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_2, clsEnums.eSprache.German)
                    If sZusatz.Trim <> "" Then
                        If sBuilder.Length > 0 Then sBuilder.Append(", ")
                        sBuilder.Append(sZusatz)
                    End If
                End If
                If ID_BStatus_3 <> 0 Then
                    sZusatz = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_3, clsEnums.eSprache.German)
                    If sZusatz.Trim <> "" Then
                        If sBuilder.Length > 0 Then sBuilder.Append(", ")
                        sBuilder.Append(sZusatz)
                    End If
                End If
                If ID_BStatus_4 <> 0 Then
                    sZusatz = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_BStatus_4, clsEnums.eSprache.German)
                    If sZusatz.Trim <> "" Then
                        If sBuilder.Length > 0 Then sBuilder.Append(", ")
                        sBuilder.Append(sZusatz)
                    End If
                End If

                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Status"
                oRow("Wert") = sBuilder.ToString
                .Rows.Add(oRow)
            Else
                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Fundzustand"
                oRow("Wert") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Fundzustand, clsEnums.eSprache.German)
                .Rows.Add(oRow)

                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Fundursache"
                oRow("Wert") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Fundursache, clsEnums.eSprache.German)
                .Rows.Add(oRow)

                oRow = _DataTableZusammenfassung.NewRow
                oRow("Feld") = "Fundstatus"
                oRow("Wert") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_Fundstatus, clsEnums.eSprache.German)
                .Rows.Add(oRow)

            End If

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Verweise"
            oRow("Wert") = NestverweiseText(True)
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "unberingte NG"
            ' IIf returns Object, so a missing count gives an empty string and a present count is
            ' stored as its value.
            oRow("Wert") = IIf(AnzahlUnberingt.HasValue, AnzahlUnberingt, "")
            .Rows.Add(oRow)

            oRow = _DataTableZusammenfassung.NewRow
            oRow("Feld") = "Bemerkungen"
            oRow("Wert") = Bemerkung
            .Rows.Add(oRow)

        End With

        Return _DataTableZusammenfassung

    End Function

    ''' <summary>
    ''' Returns False when the record has no GUID_Daten, or when the insert affects no rows. If a
    ''' nest GUID is already set, it returns True without writing anything.
    ''' </summary>
    Private Function AddNest() As Boolean

        Dim sBuilder As New StringBuilder
        Dim sGUID_Verweis As String

        If GUID_Empty(GUID_Daten) Then Return False
        If GUID_Empty(GUID_Nest) Then
            sGUID_Verweis = Guid.NewGuid.ToString
            sBuilder.Clear()
            sBuilder.Append("INSERT INTO tblNestverweise (")
            sBuilder.Append("GUID_Verweis,GUID_Nest,GUID_Daten,")
            sBuilder.Append("ID_VerweisTyp")
            sBuilder.Append(") VALUES (")
            ' Values follow the column list. A fresh GUID goes into GUID_Verweis, and the GUID
            ' generated above goes into GUID_Nest, which is why that one is kept afterwards.
            sBuilder.Append(FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(sGUID_Verweis, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ",")
            sBuilder.Append(FormatValue(CInt(ID_Verweistyp), False))
            sBuilder.Append(")")
            ' _GUID_Nest and its set flag are updated only after the insert reports affected rows,
            ' so a failed insert leaves the record without a nest.
            If _App.Database.Execute(sBuilder.ToString) = 0 Then Return False
            _GUID_Nest = sGUID_Verweis
            _GUID_Nest_IsSet = True
        End If

        Return True

    End Function

    ''' <summary>
    ''' Loads the observation that the nest reference points to through its GUID_Daten. It copies
    ''' the reference's age, sex and find type onto that observation and returns the result of
    ''' Store(True).
    ''' </summary>
    Private Function EditNestVerweis(ByVal oNestverweis As clsNestVerweis) As Boolean

        Dim sBuilder As New StringBuilder
        Dim oAdd As New clsBeobachtung(_App, oNestverweis.GUID_Daten)

        oAdd.ID_Alter = oNestverweis.ID_Alter
        oAdd.Zusatz.Geschlecht = oNestverweis.ID_Geschlecht
        oAdd.ID_FundTyp = oNestverweis.ID_Fundtyp

        Return oAdd.Store(True)

    End Function

End Class
