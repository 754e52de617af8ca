' Converts one row of a small-gull ring table into a clsBirdBaseBeobachtung, as part of the
' partial clsConverter_BirdBase. The function reads optional columns by name and resolves the
' ringing centre and ring number. It drops the row (AddError, then Nothing) when the centre cannot
' be resolved, is not the home centre, the ring number cannot be parsed, or the species is not in
' _ValidArten_Larus_Klein. Problems with date, coordinate or species name are only logged, and the
' observation is still returned. It relies on converter state set beforehand: ID_Fundtyp chooses
' ringing or recovery columns, and GUID_Beobachter, Application, Ringnummer and the mapping
' objects supply lookups.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsEMailFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NetTopologySuite.Geometries
Imports System.Text

Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsConverter_BirdBase

    ''' <summary>
    ''' Returns Nothing for a null row or whenever a rejection rule fires, and otherwise the filled
    ''' observation. Its first fields come from converter-wide settings; the rest come from named
    ''' columns, any of which may be absent from the table.
    ''' </summary>
    Private Function DataRowItemToBeobachtung_Larus_Klein(ByVal oRow As DataRow, ByVal Force As Boolean, LineNumber As Integer) As clsBirdBaseBeobachtung
        Dim iXSign As Integer
        Dim iYSign As Integer
        Dim oBeobachtung As clsBirdBaseBeobachtung
        Dim blnContinue As Boolean
        Dim sErrorText As StringBuilder
        Dim sEuringSpezies As String
        Dim sEuringZentrale As String
        Dim sEuringRingnummer As String
        Dim sEuringMeldenummer As String
        Dim sArtCode As String
        Dim sArtCode_lat As String
        Dim sArtCode_deu As String
        Dim sText As String
        Dim iPos As Integer
        Dim sValueArray() As String
        Dim sString As String
        Dim dX As Double
        Dim dY As Double
        Dim sGUID As String
        Dim sGrad As String
        Dim sDezimalGrad As String
        Dim oRefOrt_Coordinate As Coordinate
        Dim dLength As Double
        Dim dAngle As Double
        ' Clearing first means that, after the call, LastErrors describes only this row, whether
        ' it was skipped or returned.
        LastErrors.Clear()
        If oRow Is Nothing Then Return Nothing
        oBeobachtung = New clsBirdBaseBeobachtung(Application)
        With oBeobachtung
            ' ID_Fundtyp (ringing versus recovery) also decides which date and coordinate columns
            ' are read further down, and whether the reference number gets a B or a W prefix.
            .ID_FundTyp = ID_Fundtyp
            .GUID_Beobachter = GUID_Beobachter
            ' Every observation produced by this import carries this fixed origin GUID.
            .GUID_Datenbankherkunft = "{01C6AA8C-BA8B-4CC4-97F2-F722079E4832}"
        End With
        blnContinue = True
        sErrorText = New StringBuilder
        sEuringSpezies = ""
        sEuringZentrale = ""
        sEuringRingnummer = ""
        sEuringMeldenummer = ""
        ' Each column is read only if the table has it. NZ replaces DBNull before ToString, so a
        ' missing column and a null value both lead into the blank-value branches below.
        If oRow.Table.Columns.Contains("Ringnummer") Then sEuringRingnummer = NZ(oRow("Ringnummer"), "").ToString().Trim
        If oRow.Table.Columns.Contains("Zentrale") Then sEuringZentrale = NZ(oRow("Zentrale"), "").ToString().Trim
        If oRow.Table.Columns.Contains("Wiederfund_Nachweisnummer") Then sEuringMeldenummer = NZ(oRow("Wiederfund_Nachweisnummer"), "").ToString().Trim

        ' Full city names in the centre column are turned into centre codes here, compared after
        ' trimming and upper-casing. Any other value leaves sEuringSpezies blank, and it is then
        ' resolved through the centre list further down.
        Select Case sEuringZentrale.Trim.ToUpper(): Case "Stockholm".ToUpper() : sEuringSpezies = "SVO"
            Case "Helsinki".ToUpper() : sEuringSpezies = "SFH"
            Case "Kaunas".ToUpper() : sEuringSpezies = "SUK"
        End Select
        ' This provisional reference number is built from the raw centre and ring text, so that
        ' errors logged before the ring is parsed can still identify the row. For example, a
        ' recovery with centre ABC, ring 123 and no report number gives W|ABC|123|0.
        If sEuringMeldenummer.Trim = "" Then
            If ID_Fundtyp = eFundTyp.Beringung Then
                oBeobachtung.Beobachtung.ReferenzNr = "B|" & sEuringZentrale & "|" & sEuringRingnummer & "|0"
            Else
                oBeobachtung.Beobachtung.ReferenzNr = "W|" & sEuringZentrale & "|" & sEuringRingnummer & "|0"
            End If
        Else
            If ID_Fundtyp = eFundTyp.Beringung Then
                oBeobachtung.Beobachtung.ReferenzNr = "B|" & sEuringZentrale & "|" & sEuringRingnummer & "|" & sEuringMeldenummer.Trim
            Else
                oBeobachtung.Beobachtung.ReferenzNr = "W|" & sEuringZentrale & "|" & sEuringRingnummer & "|" & sEuringMeldenummer.Trim
            End If
        End If
        ' A row with neither a centre value nor a city match is dropped at once.
        If sEuringZentrale.Trim = "" AndAlso sEuringSpezies.Trim = "" Then
            AddError("Keine gültige Zentrale vorhanden. Die Beobachtung wird übersprungen.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
            Return Nothing
        Else
            ' The centre text is first treated as a EURING code and mapped to the internal centre
            ' code. Failing that, it is kept as it is if it is already a known internal code. A
            ' non-empty GUID on the looked-up entry is what marks a successful match.
            If sEuringSpezies.Trim = "" Then
                If Not GUID_Empty(Application.NetObjects.BirdBaseZentralen.ZentraleByEuring(sEuringZentrale).GUID_Zentrale) Then
                    sEuringSpezies = Application.NetObjects.BirdBaseZentralen.ZentraleByEuring(sEuringZentrale).Zentrale
                ElseIf Not GUID_Empty(Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sEuringZentrale).GUID_Zentrale) Then
                    sEuringSpezies = sEuringZentrale
                End If
            End If
            If sEuringSpezies.Trim = "" Then
                AddError("Keine gültige Zentrale vorhanden. Die Beobachtung wird übersprungen.", "Zentrale: " & sEuringZentrale, , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                Return Nothing
            Else
                ' Only rings of the home centre are imported; rows from any other centre are
                ' dropped with an error.
                If Not Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sEuringSpezies).IsHomeZentrale Then
                    AddError("Keine Beobachtung der Heimatzentrale. Die Beobachtung wird übersprungen.", "Zentrale: " & sEuringZentrale, , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                    Return Nothing
                Else
                    If Not Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sEuringSpezies).IsHomeZentrale Then
                        If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                            oBeobachtung.Zentrale = sEuringSpezies
                            oBeobachtung.Ringserie = "k.A."
                            oBeobachtung.Ringnummer = sEuringRingnummer
                        Else
                            Return Nothing
                        End If
                    Else
                        ' ParseRingnummer splits the raw ring text for the resolved centre into
                        ' the Ringnummer object's Zentrale, Ringserie and Ringnummer. A blank
                        ' series is set to 00 before the values are copied, and a failed parse
                        ' drops the row.
                        If Ringnummer.ParseRingnummer(sEuringRingnummer, sEuringSpezies) Then
                            oBeobachtung.Zentrale = Ringnummer.Zentrale
                            If Ringnummer.Ringserie.Trim = "" Then Ringnummer.Ringserie = "00"
                            oBeobachtung.Ringserie = Ringnummer.Ringserie
                            oBeobachtung.Ringnummer = Ringnummer.Ringnummer
                        Else
                            AddError("Die Ringnummer für die Heimatzentrale konnte nicht ermittelt werden. Die Beobachtung wird übersprungen.", "Zentrale: " & sEuringSpezies & ", Ringnummer: " & sEuringRingnummer, , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                            Return Nothing
                        End If
                    End If
                    ' Now that the ring is parsed, the reference number is rebuilt from
                    ' RingnummerText instead of the raw text. It keeps the B/W prefix and ends
                    ' with the report number, or 0 when there is none. Every later error message
                    ' quotes this value.
                    If sEuringMeldenummer.Trim = "" Then
                        If ID_Fundtyp = eFundTyp.Beringung Then
                            oBeobachtung.Beobachtung.ReferenzNr = "B|" & oBeobachtung.RingnummerText(True, False, "") & "|0"
                        Else
                            oBeobachtung.Beobachtung.ReferenzNr = "W|" & oBeobachtung.RingnummerText(True, False, "") & "|0"
                        End If
                    Else
                        If ID_Fundtyp = eFundTyp.Beringung Then
                            oBeobachtung.Beobachtung.ReferenzNr = "B|" & oBeobachtung.RingnummerText(True, False, "") & "|" & sEuringMeldenummer.Trim
                        Else
                            oBeobachtung.Beobachtung.ReferenzNr = "W|" & oBeobachtung.RingnummerText(True, False, "") & "|" & sEuringMeldenummer.Trim
                        End If
                    End If
                    oBeobachtung.Flag_Gedruckt = True
                    sString = ""
                    If oRow.Table.Columns.Contains("Farbring") Then sString = NZ(oRow("Farbring"), "").ToString().Trim
                    If sString.Trim() <> "" Then
                        ' A colour-ring text containing " X" is split there into a first part and
                        ' a second part. For example, "Gelb X AB 1" gives "Gelb" and "AB 1". Any
                        ' further parts after a second " X" are not used.
                        If sString.Contains(" X") Then
                            sText = sString.Replace(" X", "|")
                            sValueArray = sText.Split("|")
                            sArtCode = sValueArray(0).Trim
                            sArtCode_lat = sValueArray(1).Trim
                            ' The first part is looked up by its German wording in user list 71,
                            ' compared case-insensitively. Single quotes are doubled so the text
                            ' stays inside the SQL string literal.
                            sArtCode = NZ(Application.Database.DLookup("ItemValue", "tblUserRefList", "ID_UF=71 AND UPPER(ItemValue_German) LIKE '" & sArtCode.ToUpper.Replace("'", "''") & "'"), "")
                            ' If the lookup returns a code C and the second part is non-empty, the
                            ' mark becomes C-XAB1 (spaces removed). Otherwise the original
                            ' Farbring text is kept.
                            If sArtCode <> "" AndAlso sArtCode_lat <> "" Then
                                sString = sArtCode & "-X" & sArtCode_lat.Replace(" ", "")
                            End If
                        End If
                        ' Any non-empty Farbring value, whether converted or not, sets these three
                        ' fixed classification IDs and stores the text as the special mark.
                        oBeobachtung.ID_ArtSonderkennzeichen = 486
                        oBeobachtung.ID_InhaltSonderkennzeichen = 499
                        oBeobachtung.ID_VerifikationRing = 510
                        oBeobachtung.Sonderkennzeichen = sString
                    End If
                    sString = ""
                    If oRow.Table.Columns.Contains("Beringung_Status") Then sString = NZ(oRow("Beringung_Status"), "").ToString().Trim
                    If sString.Trim() <> "" Then
                        ' Status, recovery and age-group columns are not mapped to fields. Each
                        ' non-empty value is kept as a labelled line in sErrorText instead.
                        sErrorText.AppendLine("STAT: " & sString)
                    End If
                    sString = ""
                    If oRow.Table.Columns.Contains("Wiederfund_ST") Then sString = NZ(oRow("Wiederfund_ST"), "").ToString().Trim
                    If sString.Trim() <> "" Then
                        sErrorText.AppendLine("ST: " & sString)
                    End If
                    sString = ""
                    If oRow.Table.Columns.Contains("Wiederfund_ZUS") Then sString = NZ(oRow("Wiederfund_ZUS"), "").ToString().Trim
                    If sString.Trim() <> "" Then
                        sErrorText.AppendLine("ZUS: " & sString)
                    End If
                    sString = ""
                    If oRow.Table.Columns.Contains("Wiederfund_Lebensalter") Then sString = NZ(oRow("Wiederfund_Lebensalter"), "").ToString().Trim
                    If sString.Trim() <> "" Then
                        sErrorText.AppendLine("ALTERSGR: " & sString)
                    End If
                    sString = ""
                    If oRow.Table.Columns.Contains("Beringung_Status") Then sString = NZ(oRow("Beringung_Status"), "").ToString().Trim
                    If sString.Trim() <> "" Then
                        sErrorText.AppendLine("BER_STAT: " & sString)
                    End If
                    sArtCode_lat = ""
                    sArtCode_deu = ""
                    If oRow.Table.Columns.Contains("Art_wissenschaftlich") Then sArtCode_lat = NZ(oRow("Art_wissenschaftlich"), "").ToString().Trim
                    If oRow.Table.Columns.Contains("Art_deutsch") Then sArtCode_deu = NZ(oRow("Art_deutsch"), "").ToString().Trim
                    ' ID_Art is looked up from the scientific name only while it is still zero. An
                    ' unknown name logs a non-fatal error (flag False), but the membership test
                    ' below then drops the row unless the resulting ID is one this import accepts.
                    If oBeobachtung.ID_Art = 0 Then oBeobachtung.ID_Art = Mapping_BirdBase.Get_ID_Art(sArtCode_lat)
                    If oBeobachtung.ID_Art = 0 Then AddError("Keine gültige Art vorhanden.", "Artbezeichnung: " & sArtCode_lat, False, "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                    If Not _ValidArten_Larus_Klein.Contains(oBeobachtung.ID_Art) Then AddError("Keine gültige Art für diesen Import vorhanden. Die Beobachtung wird übersprungen.", "Artbezeichnung: " & sArtCode_lat, True, "ID: " & oBeobachtung.Beobachtung.ReferenzNr) : Return Nothing
                    sString = ""
                    Select Case ID_Fundtyp
                        Case eFundTyp.Beringung
                            ' Dashes are turned into dots before the date format checks below.
                            If oRow.Table.Columns.Contains("Beringung_Datum") Then sString = NZ(oRow("Beringung_Datum"), "").ToString().Trim.Replace("-", ".")
                        Case Else
                            If oRow.Table.Columns.Contains("Wiederfund_Datum") Then sString = NZ(oRow("Wiederfund_Datum"), "").ToString().Trim.Replace("-", ".")
                    End Select
                    If sString.Trim <> "" Then
                        ' Slash-separated dates are read as month/day/year. For 05/14/2021 the
                        ' check builds 14.05.2021, and Datum becomes 14 May 2021. A wrong part
                        ' count or a failed check only logs an error and leaves Datum unset.
                        If sString.Contains("/") Then
                            sValueArray = sString.Trim.Split("/")
                            If sValueArray.Length = 3 Then
                                If IsDate(sValueArray(1) & "." & sValueArray(0) & "." & sValueArray(2)) Then
                                    oBeobachtung.Datum = New Date(CInt(sValueArray(2)), CInt(sValueArray(0)), CInt(sValueArray(1)))
                                Else
                                    AddError("Keine gültige Datumsangabe vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                                End If
                            Else
                                AddError("Keine gültige Datumsangabe vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                            End If
                        Else
                            ' Dates without a slash go straight to IsDate and CDate, so how they
                            ' are read depends on the current culture.
                            If IsDate(sString) Then oBeobachtung.Datum = CDate(sString) Else AddError("Keine gültige Datumsangabe vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                        End If
                    End If
                    sString = ""
                    If oRow.Table.Columns.Contains("Wiederfund_Fundumstand") Then sString = NZ(oRow("Wiederfund_Fundumstand"), "").ToString().Trim
                    ' Known finding circumstances, compared after trimming and lower-casing
                    ' (including the listed spelling variants), set fixed condition and cause IDs.
                    ' Unrecognised text is appended to sErrorText, with a line break in front only
                    ' when something is already there.
                    If sString.Trim <> "" Then
                        Select Case sString.Trim.ToLower
                            Case "abgelesen".ToLower, "abgelesen,".ToLower, "abgelsen,".ToLower
                                oBeobachtung.ID_Fundzustand = 402
                                oBeobachtung.ID_Fundursache = 331
                            Case "Farbring".ToLower, "nur Farbring".ToLower
                                oBeobachtung.ID_Fundzustand = 398
                                oBeobachtung.ID_Fundursache = 349
                            Case "in Pflege".ToLower
                                oBeobachtung.ID_Fundzustand = 401
                                oBeobachtung.ID_Fundursache = 321
                            Case "kontrolliert".ToLower, "gefangen".ToLower
                                oBeobachtung.ID_Fundzustand = 402
                                oBeobachtung.ID_Fundursache = 328
                            Case "Ring".ToLower, "nur Ring".ToLower
                                oBeobachtung.ID_Fundzustand = 398
                                oBeobachtung.ID_Fundursache = 349
                            Case "Tot".ToLower, "Tot (oF)".ToLower
                                oBeobachtung.ID_Fundzustand = 399
                                oBeobachtung.ID_Fundursache = 349
                            Case Else
                                If sErrorText.Length > 0 Then sErrorText.Append(vbNewLine)
                                sErrorText.Append("Fundumstand: " & sString.Trim)
                        End Select
                    End If
                    sString = ""
                    Select Case ID_Fundtyp
                        Case eFundTyp.Beringung
                            ' Age and sex are only read for ringing records. For recoveries
                            ' sString stays blank, so both mapping blocks are skipped.
                            If oRow.Table.Columns.Contains("Beringung_Alter") Then sString = NZ(oRow("Beringung_Alter"), "").ToString().Trim
                    End Select
                    If sString.Trim <> "" Then
                        Select Case sString.Trim.ToLower
                            ' The abbreviated age classes map to fixed age IDs. Any other text is
                            ' kept as an Alter line in sErrorText.
                            Case "adult" : oBeobachtung.ID_Alter = 24
                            Case "diesj." : oBeobachtung.ID_Alter = 18
                            Case "njg." : oBeobachtung.ID_Alter = 13
                            Case "nfl." : oBeobachtung.ID_Alter = 14
                            Case "vorj." : oBeobachtung.ID_Alter = 19
                            Case "dreij." : oBeobachtung.ID_Alter = 20
                            Case Else
                                If sErrorText.Length > 0 Then sErrorText.Append(vbNewLine)
                                sErrorText.Append("Alter: " & sString.Trim)
                        End Select
                    End If
                    sString = ""
                    Select Case ID_Fundtyp
                        Case eFundTyp.Beringung
                            If oRow.Table.Columns.Contains("Beringung_Geschlecht") Then sString = NZ(oRow("Beringung_Geschlecht"), "").ToString().Trim
                    End Select
                    If sString.Trim <> "" Then
                        Select Case sString.Trim.ToLower
                            ' Sex accepts m, w or f in any letter case; other values are noted in
                            ' sErrorText.
                            Case "m" : oBeobachtung.ID_Geschlecht = eGeschlecht.Maennlich
                            Case "w", "f" : oBeobachtung.ID_Geschlecht = eGeschlecht.Weiblich
                            Case "" : ' nothing
                            Case Else
                                If sErrorText.Length > 0 Then sErrorText.Append(vbNewLine)
                                sErrorText.Append("Geschlecht: " & sString.Trim)
                        End Select
                    End If
                    sString = ""
                    Select Case ID_Fundtyp
                        Case eFundTyp.Beringung
                            ' Dashes are converted to dots, so 54-30N 13-20E becomes 54.30N 13.20E
                            ' before the hemisphere letters are handled.
                            If oRow.Table.Columns.Contains("Beringung_Koordinate") Then sString = NZ(oRow("Beringung_Koordinate"), "").ToString().Trim.Replace("-", ".")
                        Case Else
                            If oRow.Table.Columns.Contains("Wiederfund_Koordinate") Then sString = NZ(oRow("Wiederfund_Koordinate"), "").ToString().Trim.Replace("-", ".")
                    End Select
                    If sString.Trim <> "" Then
                        ' Hemisphere letters only set sign flags, and are then stripped from the
                        ' text. S and W give -1, N and E give 1. Both flags start at zero, so a
                        ' value with no letter stays positive.
                        If sString.ToUpper.Contains("N") Then iYSign = 1
                        If sString.ToUpper.Contains("S") Then iYSign = -1
                        If sString.ToUpper.Contains("E") Then iXSign = 1
                        If sString.ToUpper.Contains("W") Then iXSign = -1
                        sString = sString.ToUpper.Replace("N", "").Trim
                        sString = sString.ToUpper.Replace("S", "").Trim
                        sString = sString.ToUpper.Replace("E", "").Trim
                        sString = sString.ToUpper.Replace("W", "").Trim

                        ' The remaining text is split on spaces. Tokens that are blank, have no
                        ' dot, or have a non-numeric part on either side of the dot are skipped.
                        ' While dY is still zero, a converted value goes to dY; later ones go to
                        ' dX. So 54.30 13.20 passes 54 and 30 to Grad2Dezimalgrad_Ex for dY, then
                        ' 13 and 20 for dX.
                        sValueArray = sString.Split(" ")
                        dX = 0 : dY = 0
                        For Each sText In sValueArray
                            If sText.Trim = "" Then
                            ElseIf Not sText.Contains(".") Then
                            Else
                                sGrad = ""
                                sDezimalGrad = ""
                                iPos = sText.Trim.IndexOf(".")
                                sGrad = sText.Trim.Substring(0, iPos).Trim
                                sDezimalGrad = sText.Trim.Substring(iPos + 1).Trim
                                If Not IsNumber(sGrad) Then
                                ElseIf Not IsNumber(sDezimalGrad) Then
                                Else
                                    If dY = 0 Then
                                        dY = Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(sGrad, CDbl_DE(sDezimalGrad))
                                    Else
                                        dX = Application.NetObjects.GISFunctions.Grad2Dezimalgrad_Ex(sGrad, CDbl_DE(sDezimalGrad))
                                    End If
                                End If
                            End If
                        Next
                        If iXSign < 0 Then dX *= -1
                        If iYSign < 0 Then dY *= -1
                        ' A coordinate counts as present when either component is non-zero.
                        ' GetNearGUID_Ort picks a place GUID for the point, and that place's name
                        ' fills Ortsbezeichnung only if it is still blank. Distance and bearing
                        ' from the place's reference coordinate to the point are stored as a
                        ' vector, with the angle left at 0 when the distance is zero. CInt rounds
                        ' both to whole metres and degrees.
                        If dX <> 0 OrElse dY <> 0 Then
                            sGUID = Functions.GetNearGUID_Ort(dX, dY, oBeobachtung.GUID_Ort, False, False)
                            oBeobachtung.GUID_Ort = sGUID
                            oRefOrt_Coordinate = Mapping_Euring.Get_Referenzort_Coordinate(sGUID)
                            If oBeobachtung.Ortsbezeichnung.Trim = "" Then
                                oBeobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(sGUID)
                            End If
                            dLength = Application.NetObjects.GISFunctions.GetLengthFromWGS84(oRefOrt_Coordinate.X, oRefOrt_Coordinate.Y, dX, dY)
                            If dLength > 0 Then dAngle = Application.NetObjects.GISFunctions.GetAngle(oRefOrt_Coordinate.X, oRefOrt_Coordinate.Y, dX, dY)
                            oBeobachtung.Vector_Meter = CInt(dLength)
                            oBeobachtung.Vector_Grad = CInt(dAngle)
                            oBeobachtung.xWGS84 = dX
                            oBeobachtung.yWGS84 = dY
                            ' The raw WGS84 point is stored alongside the place and marked as not
                            ' verified.
                            oBeobachtung.ID_Toleranz = eToleranz.Koordinate_nicht_verifiziert
                        Else
                            ' A coordinate text that yields no usable number is logged, but the
                            ' row is not dropped.
                            AddError("Keine gültige Koordinate vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                        End If
                    Else
                        ' A blank coordinate column is likewise only logged.
                        AddError("Keine gültige Koordinate vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                    End If

                    ' Force lets the caller receive the observation even when blnContinue is
                    ' False.
                    If blnContinue OrElse Force Then
                        Return oBeobachtung
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End If
    End Function

End Class
