' Turns one ICora data row into a clsBirdBaseBeobachtung for Common Shelduck sightings, or returns
' Nothing when the row is rejected. The row is rejected first if it has no usable metal ring or if
' its coordinate accuracy code is 5 to 9. After that, ring, colour code, relatives, date, status,
' age, measurements, location, finder and cause are copied field by field onto the observation.
' Free-text notes collect in two StringBuilders that are joined into Bemerkung at the end. The
' order of steps matters because some later steps overwrite values set earlier, such as age and
' location tolerance.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsConverter_BirdBase

    ''' <summary>
    ''' Reads columns from oRow by name, so every column used here outside the Columns.Contains
    ''' checks must exist, or the DataRow indexer throws. Force only matters at the final return.
    ''' </summary>
    Private Function DataRowItemToBeobachtung_ICora(oRow As DataRow, Force As Boolean) As clsBirdBaseBeobachtung

        Dim oBeobachtung As New clsBirdBaseBeobachtung(Application)
        ' oBemerkung collects reader and admin remarks, plus the finder name and group size.
        ' oBemerkung_BirdBase collects notes made from coded fields. The coded-field notes are
        ' appended after the remarks at the end, so their relative order is fixed.
        Dim oBemerkung, oBemerkung_BirdBase As New System.Text.StringBuilder
        Dim oColorCode As New System.Text.StringBuilder
        Dim oRingnummern As List(Of clsBirdBaseRingnummer)
        Dim oRingnummer As clsBirdBaseRingnummer

        ' Nothing below sets this flag to False, so every row that reaches the end is returned
        ' whatever Force is.
        Dim bImportBeobachtung As Boolean = True

        Dim sValue As String = ""
        Dim sZentrale As String = ""
        Dim sRingnummer As String = ""
        Dim sRingserie As String = ""

        Dim sRingnummer_Assembly() As String

        Dim dLongitude As Double = 0.0
        Dim dLatitude As Double = 0.0

        Dim iID_Fundtyp As Integer = 0

        Dim sGUID_Ort As String = ""
        Dim dVector_Meter As Double
        Dim dVector_Degree As Double

        Dim oPointWGS84 As NetTopologySuite.Geometries.Coordinate
        Dim dLength As Double

        Dim sBC As String = ""

        ' LastErrors is emptied at the start of each conversion, so its contents relate only to
        ' the current row.
        LastErrors.Clear()
        If oRow Is Nothing Then
            Return Nothing
        End If

        ' The crar_id is used as the context text in skip messages and later becomes ReferenzNr.
        sBC = NZ(oRow("crar_id"), "").ToString.Trim

        ' Kein Metallring
        sValue = NZ(oRow("Metallring_R"), "").ToString.Trim.ToLower
        ' The comparison is made after trimming and lower-casing, so "No Metal", " UNKNOWN " or an
        ' empty cell all count as having no metal ring and the row is skipped.
        If Not (sValue = "no metal" OrElse sValue = "unknown" OrElse sValue = "" OrElse sValue = "number?" OrElse sValue = "0.0") Then

        Else
            AddError("Kein Metallring vorhanden. Die Beobachtung wird übersprungen.", "", True, "crar_id: " & sBC)
            Return Nothing
        End If
        sValue = CStr(NZ(oRow("Genauigkeit_Koordinaten"), ""))
        ' Koordinaten zu ungenau
        If sValue.Trim <> "" Then
            ' Only codes 5 to 9 reject the row. Codes 0 to 4 are translated into ID_Toleranz
            ' further down. Any other text passes through without effect.
            Select Case sValue.Trim.ToLower
                Case "5", "6", "7", "8", "9"
                    AddError("Die Koordinate ist zu ungenau. Die Beobachtung wird übersprungen.", "", True, "crar_id: " & sBC)
                    Return Nothing
                Case Else

            End Select
        End If
        oBeobachtung = New clsBirdBaseBeobachtung(Application)

        With oBeobachtung
            .ID_Art = 304 ' Tadorna tadorna
        End With

        sZentrale = CStr(NZ(oRow("Beringungszentrale_R"), ""))
        sValue = CStr(NZ(oRow("Metallring_R"), ""))
        ' The ring is expected as series and number separated by a single space. For example, "XA
        ' 00123S" splits into "XA" and "00123S". A value without a space leaves both series and
        ' number empty, which ends the conversion below.
        sRingnummer_Assembly = sValue.Split(New Char() {" "c})
        If sRingnummer_Assembly.Length > 1 Then
            sRingserie = sRingnummer_Assembly(0).Trim.ToUpper
            sRingnummer = sRingnummer_Assembly(1).Trim.ToUpper

        End If

        ' Strips all leading zeros. "00123S" becomes "123S", and "000" becomes an empty string.
        Do Until Not sRingnummer.StartsWith("0")
            sRingnummer = sRingnummer.Substring(1)
        Loop
        ' Strips every trailing "S". "123S" becomes "123", so the stored number is the bare
        ' digits.
        Do Until Not sRingnummer.EndsWith("S")
            sRingnummer = sRingnummer.Substring(0, sRingnummer.Length - 1)
        Loop
        ' An empty number at this point returns Nothing without adding an error. This covers a
        ' missing space, an all-zero number, or a number made only of "S".
        If sRingnummer.Trim = "" Then Return Nothing


        iID_Fundtyp = CInt(NZ(oRow("ID_Fundtyp"), 0))

        ' Fundtyp 540 presets the age to pulli. A recognised Alter_WF code later overwrites it.
        Select Case iID_Fundtyp
            Case 540 ' CR
                oBeobachtung.ID_Alter = 13 ' Pulli
            Case Else


        End Select

        sValue = CStr(NZ(oRow("Bemerkung_Ableser"), ""))
        If sValue.Trim <> "" Then
            If oBemerkung.Length > 0 Then oBemerkung.Append(ControlChars.CrLf)
            oBemerkung.Append(sValue)
        End If

        sValue = CStr(NZ(oRow("Bemerkung_Admin"), ""))
        If sValue.Trim <> "" Then
            ' müsste die bemerkung sein, die das geschlecht enthält.
            Select Case sValue.Trim.ToLower
                ' The literal is trimmed and lower-cased as well, so the admin note matches in any
                ' letter case and is left out of the remarks.
                Case "copy of ringingdata".Trim.ToLower
                    ' nicht übernehmen, weil langweilig (:

                Case Else
                    If oBemerkung.Length > 0 Then oBemerkung.Append(ControlChars.CrLf)
                    oBemerkung.Append(sValue)
            End Select

        End If


        oBeobachtung.Beobachtung.ReferenzNr = sBC
        ' Every observation made by this converter carries the same fixed database-origin GUID.
        oBeobachtung.Beobachtung.GUID_Datenbankherkunft = "{2BE84865-0518-4B33-BC4C-9E59B66B2C8A}"

        ' Icora Code
        ' ==========
        sValue = CStr(NZ(oRow("Icora-Code_R"), ""))
        ' The ICora code goes into the BirdBase notes, not the remarks, so it appears after the
        ' reader and admin text.
        If sValue.Trim <> "" Then
            If oBemerkung_BirdBase.Length > 0 Then oBemerkung_BirdBase.Append(ControlChars.CrLf)
            oBemerkung_BirdBase.Append("Icora-Code: " & sValue)
        End If
        With oBeobachtung
            .ID_FundTyp = iID_Fundtyp
            .Zentrale = sZentrale
            .Ringserie = sRingserie
            .Ringnummer = sRingnummer
            .Flag_Gedruckt = True

        End With

        ' Color
        ' =======
        sValue = NZ(oRow("colorcode_R"), "").ToString.Trim
        ' Only six-character codes are converted. The first three characters describe the left leg
        ' and the last three the right. For example, "120345" yields
        ' colour(1)/colour(2)/colour(0)(LI),colour(3)/colour(4)/colour(5)(RE), where each colour
        ' comes from Get_Color_From_ICora. A character that IsNumber rejects is skipped, and the
        ' separators around it stay as written.
        If sValue.Length = 6 Then


            oColorCode.Clear()
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(0, 1)) Then
                oColorCode.Append(Mapping_BirdBase.Get_Color_From_ICora(CInt(sValue.Substring(0, 1))) & "/")
            End If
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(1, 1)) Then
                oColorCode.Append(Mapping_BirdBase.Get_Color_From_ICora(CInt(sValue.Substring(1, 1))) & "/")
            End If
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(2, 1)) Then
                oColorCode.Append(Mapping_BirdBase.Get_Color_From_ICora(CInt(sValue.Substring(2, 1))))
            End If
            ' The leg markers and the comma are appended whether or not any digit was valid.
            oColorCode.Append("(LI),")
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(3, 1)) Then
                oColorCode.Append(Mapping_BirdBase.Get_Color_From_ICora(CInt(sValue.Substring(3, 1))) & "/")
            End If
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(4, 1)) Then
                oColorCode.Append(Mapping_BirdBase.Get_Color_From_ICora(CInt(sValue.Substring(4, 1))) & "/")
            End If
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(5, 1)) Then
                oColorCode.Append(Mapping_BirdBase.Get_Color_From_ICora(CInt(sValue.Substring(5, 1))))
            End If
            oColorCode.Append("(RE)")

            oBeobachtung.Sonderkennzeichen = oColorCode.ToString
            oBeobachtung.ID_ArtSonderkennzeichen = 486
            oBeobachtung.ID_InhaltSonderkennzeichen = 495

        End If

        sValue = CStr(NZ(oRow("Sex_R"), ""))
        ' Only U, F or M (in any case) set the sex. Any other value leaves ID_Geschlecht as the
        ' new observation holds it.
        Select Case sValue.Trim.ToUpper
            Case "U"
                oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.unbekannt
            Case "F"
                oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.weiblich
            Case "M"
                oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.Maennlich
            Case Else

        End Select

        ' Verwandt
        sValue = CStr(NZ(oRow("Metallring_Geschwister"), ""))
        If sValue.Trim <> "" Then
            ' GetRingnummern_ICora turns the field into ring numbers under the same ringing centre
            ' as the bird's own ring. Each one becomes a reference. Sibling and child fields use
            ' Nestgeschwister, while parent and partner fields use Altvogel.
            oRingnummern = GetRingnummern_ICora(sValue, sZentrale)
            For Each oRingnummer In oRingnummern
                oBeobachtung.AddVerweis(oRingnummer, clsEnums.eVerweisTyp.Nestgeschwister, False)
            Next
        End If
        sValue = CStr(NZ(oRow("Metallring_Eltern"), ""))
        If sValue.Trim <> "" Then
            oRingnummern = GetRingnummern_ICora(sValue, sZentrale)
            For Each oRingnummer In oRingnummern
                oBeobachtung.AddVerweis(oRingnummer, clsEnums.eVerweisTyp.Altvogel, False)
            Next
        End If

        sValue = CStr(NZ(oRow("Metallring_Kinder"), ""))
        If sValue.Trim <> "" Then
            oRingnummern = GetRingnummern_ICora(sValue, sZentrale)
            For Each oRingnummer In oRingnummern
                oBeobachtung.AddVerweis(oRingnummer, clsEnums.eVerweisTyp.Nestgeschwister, False)
            Next
        End If

        sValue = CStr(NZ(oRow("Metallring_Partner"), ""))
        If sValue.Trim <> "" Then
            oRingnummern = GetRingnummern_ICora(sValue, sZentrale)
            For Each oRingnummer In oRingnummern
                oBeobachtung.AddVerweis(oRingnummer, clsEnums.eVerweisTyp.Altvogel, False)
            Next
        End If
        sValue = CStr(NZ(oRow("Metallring_Umberingung"), ""))
        If sValue.Trim <> "" Then
            oRingnummern = GetRingnummern_ICora(sValue, sZentrale)
            For Each oRingnummer In oRingnummern
                ' Former rings from a re-ringing are stored as aliases, not references, so they
                ' identify this same bird.
                oBeobachtung.AddAlias(oRingnummer, clsEnums.eAliasTyp.Umberingung)
            Next
        End If

        ' Daten
        '========
        sValue = NZ(oRow("Datum_WF"), "").ToString.Trim
        ' A date string that IsDate cannot parse leaves Datum unset, and no error is recorded.
        If IsDate(sValue) Then
            oBeobachtung.Datum = CDate(sValue)
        End If
        sValue = CStr(NZ(oRow("Datumsgenauigkeit_WF"), ""))
        If sValue.Trim <> "" Then
            oBeobachtung.ID_GenauigkeitDatum = Mapping_Euring.Get_ID_Genauigkeit_Datum(sValue)
        End If

        ' Status-Zustand
        sValue = CStr(NZ(oRow("Status_WF"), ""))
        ' Empty, "0" and "u" are ignored. Known codes are written into the note as German text. An
        ' unknown code falls through the Select and is noted unchanged.
        If sValue.Trim <> "" And sValue.Trim <> "0" And sValue.Trim.ToLower <> "u" Then

            Select Case sValue.Trim.ToLower
                Case "-"
                    sValue = "Jungvogel"

                Case "n"
                    sValue = "Brutvogel, im Brutrevier"
                    ' Only "n" also sets a find status. The other codes only produce a note.
                    oBeobachtung.ID_Fundstatus = 506

                Case "b"
                    sValue = "Brutvogel, Vollmauser"

                Case "r"
                    sValue = "an Rastplatz"
                Case "k"
                    sValue = "in Kolonie (auch Nichtbrüter)"
                Case "m"
                    sValue = "in Mausertrupp"

                Case "t"
                    sValue = "mausernd"

                Case "l"
                    sValue = "Lokalvogel, nicht brütend"

                Case "w"
                    sValue = "Wintergast / Überwinterer"

                Case "p"
                    sValue = "Durchzügler"

                Case "s"
                    sValue = "auf See (Schiff, Bohrinsel...)"
            End Select
            If oBemerkung_BirdBase.Length > 0 Then oBemerkung_BirdBase.Append(ControlChars.CrLf)
            oBemerkung_BirdBase.Append("Zustand_Wiederfund: " & sValue)
        End If

        ' Alter der Beobachtung
        ' =====================
        sValue = CStr(NZ(oRow("Alter_WF"), ""))
        ' A recognised age code sets ID_Alter, overriding the pulli preset from Fundtyp 540. Codes
        ' 2 and 4 both map to 25. Any other non-empty value other than "0" goes into the notes
        ' instead.
        If sValue.Trim <> "" And sValue.Trim <> "0" Then
            Select Case sValue.Trim.ToLower

                Case "1"
                    oBeobachtung.ID_Alter = 13 ' Pulli
                Case "2"
                    oBeobachtung.ID_Alter = 25 ' Altvogel Farbberingung
                Case "3"
                    oBeobachtung.ID_Alter = 18 ' Flügge
                Case "4"
                    oBeobachtung.ID_Alter = 25 ' Adult
                Case "5"
                    oBeobachtung.ID_Alter = 19 ' Diesjährig
                Case "6"
                    oBeobachtung.ID_Alter = 24 ' Immatur

                Case Else
                    If oBemerkung_BirdBase.Length > 0 Then oBemerkung_BirdBase.Append(ControlChars.CrLf)
                    oBemerkung_BirdBase.Append("Alter_Wiederfund: " & sValue)

            End Select
        End If
        sValue = CStr(NZ(oRow("winglength"), ""))
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
            ' The decimal point is turned into a comma before CDbl_DE, so "12.5" is read as 12,5.
            ' Only values above zero are stored. The same conversion runs again to assign the
            ' value, and the same pattern repeats for weight and tarsus.
            If Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sValue.Trim.Replace(".", ",")) > 0.0 Then
                oBeobachtung.Fluegellaenge = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sValue.Trim.Replace(".", ","))
            End If
        End If
        sValue = CStr(NZ(oRow("weight"), ""))
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
            If Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sValue.Trim.Replace(".", ",")) > 0.0 Then
                oBeobachtung.Gewicht = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sValue.Trim.Replace(".", ","))
            End If
        End If

        sValue = CStr(NZ(oRow("tarsus"), ""))
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then
            If Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sValue.Trim.Replace(".", ",")) > 0.0 Then
                oBeobachtung.Teilfederlaenge = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(sValue.Trim.Replace(".", ","))
            End If
        End If


        ' Ort
        ' =============
        sValue = CStr(NZ(oRow("Latitude"), ""))
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
            ' Coordinates arrive as whole numbers in units of 1/100000 degree. For example,
            ' 5412345 becomes 54.12345.
            dLatitude = CInt(sValue) / 100000.0
        End If

        sValue = CStr(NZ(oRow("Longitude"), ""))
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
            dLongitude = CInt(sValue) / 100000.0
        End If
        ' Location is only set when at least one coordinate is non-zero. Otherwise GUID_Ort, the
        ' vector and ID_Toleranz keep the observation's defaults.
        If dLongitude <> 0 OrElse dLatitude <> 0 Then
            ' ID des Referenzorts ermitteln
            sGUID_Ort = Functions.GetNearGUID_Ort(dLongitude, dLatitude, oBeobachtung.GUID_Ort, False, True)
            oBeobachtung.GUID_Ort = sGUID_Ort

            ' Vektor berechnen
            oPointWGS84 = Mapping_Euring.Get_Referenzort_Coordinate(sGUID_Ort)
            If oBeobachtung.Ortsbezeichnung.Trim = "" Then oBeobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(sGUID_Ort)

            ' The vector runs from the chosen reference place to the reported point, as a distance
            ' in metres and an angle, both rounded by CInt.
            dLength = Application.NetObjects.GISFunctions.GetLengthFromWGS84(oPointWGS84.X, oPointWGS84.Y, dLongitude, dLatitude)

            ' Winkel
            If dLength > 0 Then
                dVector_Degree = Application.NetObjects.GISFunctions.GetAngle(oPointWGS84.X, oPointWGS84.Y, dLongitude, dLatitude)

            End If
            oBeobachtung.Vector_Meter = CInt(dLength)
            oBeobachtung.Vector_Grad = CInt(dVector_Degree)
            oBeobachtung.xWGS84 = dLongitude
            oBeobachtung.yWGS84 = dLatitude
            ' This default tolerance is overwritten below whenever the accuracy column holds 0 to
            ' 4. Codes 5 to 9 never get here because those rows were skipped earlier.
            oBeobachtung.ID_Toleranz = 1

        End If

        ' Genauigkeit Ort
        '===============
        sValue = CStr(NZ(oRow("Genauigkeit_Koordinaten"), ""))
        ' Runs after the location block so that the accuracy class takes precedence over its
        ' default. Codes 1 and 2 share tolerance 4, and codes 3 and 4 share tolerance 9.
        If sValue.Trim <> "" Then
            Select Case sValue.Trim.ToLower

                Case "0"
                    oBeobachtung.ID_Toleranz = 1
                Case "1"
                    oBeobachtung.ID_Toleranz = 4
                Case "2"
                    oBeobachtung.ID_Toleranz = 4
                Case "3"
                    oBeobachtung.ID_Toleranz = 9
                Case "4"
                    oBeobachtung.ID_Toleranz = 9

            End Select
        End If

        ' Ableser
        ' =====================
        sValue = CStr(NZ(oRow("Ableser_Nach+Vorname"), ""))
        ' The observer is chosen by Fundtyp, not by the reader column. Fundtyp 540 uses the
        ' observation's ring observer, and any other type uses the converter's GUID_Beobachter.
        Select Case oBeobachtung.ID_FundTyp
            Case 540 'CR
                oBeobachtung.GUID_Beobachter = oBeobachtung.GUID_Beobachter_Ring

            Case Else
                oBeobachtung.GUID_Beobachter = GUID_Beobachter

        End Select
        If sValue.Trim <> "" Then
            If oBemerkung.Length > 0 Then oBemerkung.Append(ControlChars.CrLf)
            oBemerkung.Append("Ableser: " & sValue)
            ' The reader name is kept twice: as text in the remarks and as a user detail named
            ' "Ableser".
            oBeobachtung.Beobachtung.Add_UserDetail("Ableser", sValue)
        End If


        sValue = CStr(NZ(oRow("Fundumstand"), ""))
        Select Case sValue.Trim
            ' Not in icora
            'ID Fundursache	Euring-Bezeichnung
            'parkprot.	parking protection
            'planIngesc.	planned ingestion of small Cl
            'plantxic.	planned ingestion of toxic substances
            'lowwind	low wind speed
            'roundlight	flight round lighted trees
            'tailw.	flights in tailwind
            'stormhigh	flight during storms at high altitude
            'rodent	winter rodent populations less stable/normal habitat (due to agriculture)
            'aband.cl.	abandonment of clutches or juvenile
            'depr.nest	depredation of nests
            ' 345	becom.ringed	becoming ringed
            ' 370	Sport	Sport
            ' 374	Hunt.quarr.	as hunting quarry


            Case "2" '{Gefangen}++
                oBeobachtung.ID_Fundursache = 348 ' by hand
            Case "3" '{Schock}++
                oBeobachtung.ID_Fundursache = 347 '' durch Schlag
            ' This code sets the find condition, not the cause, so ID_Fundursache stays unchanged.
            Case "8" '{Samen}++
                ' Samen fehlt
                oBeobachtung.ID_Fundzustand = 399
            Case "20" '{Anflug}++
                oBeobachtung.ID_Fundursache = 327
            Case "28" '{Ster.insuff.}++
                oBeobachtung.ID_Fundursache = 331
            Case "43" '{Erschossen}++ 
                oBeobachtung.ID_Fundursache = 365 '' weil es töten war
            Case "60" '{Schlag}++
                oBeobachtung.ID_Fundursache = 356
            Case "80" '{Inanit.}++
                oBeobachtung.ID_Fundursache = 331

            ' Code 81 only sets ring verification, not a find cause.
            Case "81" '{V.FIELD}++
                oBeobachtung.ID_VerifikationRing = 510
            Case "84" '{CarcOthInj}++
                oBeobachtung.ID_Fundursache = 388
            Case "85" '{CarcDisease}++
                oBeobachtung.ID_Fundursache = 392
            ' Codes not listed above are passed to the EURING cause mapping. If that mapping
            ' returns 0, the raw code is kept in the notes so the information is not lost.
            Case Else
                If sValue.Trim <> "" AndAlso sValue.Trim <> "0" Then
                    oBeobachtung.ID_Fundursache = Mapping_Euring.Get_ID_Fundursache(sValue)
                    If oBeobachtung.ID_Fundursache = 0 Then
                        If oBemerkung_BirdBase.Length > 0 Then oBemerkung_BirdBase.Append(ControlChars.CrLf)
                        oBemerkung_BirdBase.Append("Fundumstand (Euring 2000+): " & sValue)
                    End If
                End If



        End Select

        ' Familie
        ' ======
        sValue = CStr(NZ(oRow("Truppgroesse_genau"), ""))
        ' The exact group size is kept only as remark text, and only when it is not empty or "0".
        If sValue.Trim <> "" Then
            If sValue.Trim <> "" And sValue.Trim <> "0" Then
                If sValue.Trim <> "" Then
                    If oBemerkung.Length > 0 Then oBemerkung.Append(ControlChars.CrLf)
                    oBemerkung.Append("Truppgröße (genau): " & sValue)
                End If
            End If

        End If
        sValue = CStr(NZ(oRow("Truppgroesse_Groessenklasse"), ""))
        If sValue.Trim <> "" Then
            If sValue.Trim <> "" And sValue.Trim <> "0" Then

            End If

        End If
        sValue = CStr(NZ(oRow("Familiengroesse"), ""))
        If sValue.Trim <> "" Then
            If sValue.Trim <> "" And sValue.Trim <> "0" Then
                ' A family code of at least two characters is read digit by digit. The first digit
                ' is the number of adults and the second the number of juveniles. For example,
                ' "21" gives 2 adults and 1 juvenile. Any further characters are ignored.
                If sValue.Length > 1 Then
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(0, 1)) Then
                        oBeobachtung.Beobachtung.AnzahlAdult = CInt(sValue.Substring(0, 1))
                    End If
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Substring(1, 1)) Then
                        oBeobachtung.Beobachtung.AnzahlJuvenil = CInt(sValue.Substring(1, 1))
                    End If

                End If
            End If
        End If

        ' The DataRow indexer throws for an unknown column name, so these optional columns are
        ' read only after checking the table schema.
        If oRow.Table.Columns.Contains("Andere Markierungen_WF") Then

            sValue = CStr(NZ(oRow("Andere Markierungen_WF"), ""))
            If sValue.Trim <> "" Then
            End If
        End If


        If oRow.Table.Columns.Contains("Brutgroesse_R") Then
            sValue = CStr(NZ(oRow("Brutgroesse_R"), ""))
            If sValue.Trim <> "" And sValue.Trim <> "0" And sValue.Trim <> "--" Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then

                End If
            End If
        End If

        ' The BirdBase notes are joined after the remarks with a line break. If either builder is
        ' empty, no blank line appears.
        If oBemerkung_BirdBase.Length > 0 Then
            If oBemerkung.Length > 0 Then oBemerkung.Append(ControlChars.CrLf)
            oBemerkung.Append(oBemerkung_BirdBase.ToString)
        End If
        oBeobachtung.Bemerkung = oBemerkung.ToString

        ' The observation is returned whenever the flag is still True or Force is set. Otherwise
        ' the result is Nothing.
        If bImportBeobachtung Or Force Then
            Return oBeobachtung
        Else
            Return Nothing
        End If
    End Function

End Class
