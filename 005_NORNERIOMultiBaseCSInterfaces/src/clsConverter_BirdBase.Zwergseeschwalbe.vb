' Turns one DataRow of a ringing table into a clsBirdBaseBeobachtung, reading each column by its
' header name and treating an absent column as empty. The single method fills the observation in a
' fixed order: ring number, category and date first, then optional sex, location, age, breeding
' status, colour rings and recovery code, then coordinates, nest references and measurements. Ring
' number, category, date and coordinates are required, and any failure among them is logged
' through AddError with the line number and makes the method return Nothing. The order matters
' because breeding status reads the age already set, and the reference number built from the
' category is quoted in every later error message.
#Region "Imports"

Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries

#End Region

Partial Public Class clsConverter_BirdBase

#Region "Felder und Eigenschaften/Methoden"

    ''' <summary>
    ''' Returns the filled observation, or Nothing when the row is Nothing or a required field is
    ''' missing or invalid; LineNumber is used only in error texts.
    ''' </summary>
    Private Function DataRowItemToBeobachtung_Zwergseeschwalbe(ByVal oRow As DataRow, ByVal Force As Boolean, ByVal LineNumber As Integer) As clsBirdBaseBeobachtung

        Dim oBeobachtung As New clsBirdBaseBeobachtung(Me.Application)
        Dim s_RingNo As String = ""
        Dim bOK As Boolean = True
        Dim s_RecoverCode As New System.Text.StringBuilder
        Dim s_Col As String = ""
        Dim s_Temp As String = ""
        Dim i_Temp As Integer = 0
        Dim a_Temp() As String
        Dim s_Zentrale As String = ""
        Dim s_Ringserie As String = ""
        Dim s_Ringnummer As String = ""
        Dim s_Jahr As String = ""
        Dim s_Monat As String = ""
        Dim s_Tag As String = ""
        Dim s_Sonderkennzeichen_links As String = ""
        Dim s_Sonderkennzeichen_rechts As String = ""
        Dim s_Coords As String = ""
        Dim s_Subspecies As String = ""

        ' Cleared before the null check, so after the call LastErrors holds only this row's
        ' messages, or none for a Nothing row.
        Me.LastErrors.Clear()

        If oRow Is Nothing Then
            Return Nothing
        End If

        oBeobachtung = New clsBirdBaseBeobachtung(Me.Application)
        With oBeobachtung
            ' Converter-wide defaults; the fund type set here is replaced in the Category step
            ' below, since every row that gets past that step receives a fund type there.
            .ID_FundTyp = Me.ID_Fundtyp
            .GUID_Beobachter = Me.GUID_Beobachter
            .GUID_Datenbankherkunft = "{06EBDEF6-87FF-49D3-AF81-4307E53A0F1C}"
            ' Fixed species ID, applied to every row this method converts.
            .ID_Art = 376
        End With

        ' A missing column and a DBNull value both end up as an empty string through NZ, so both
        ' lead to the same "no ring number" error.
        If oRow.Table.Columns.Contains("Ring no.") Then s_RingNo = NZ(oRow("Ring no."), "").ToString.Trim
        If s_RingNo.Trim = "" Then
            Me.AddError("Keine Ringnummer vorhanden (wird übersprungen).", "", True, "Zeile: " & LineNumber)
            Return Nothing
        End If

        ' The helper fills the three ByRef parts; they are stored on the observation and reused
        ' below to build the reference number.
        If Not Me.ParseRingnummer_Zwergseeschwalbe(s_RingNo, s_Zentrale, s_Ringserie, s_Ringnummer) Then
            Me.AddError("Keine gültige Ringnummer vorhanden (wird übersprungen).", "Ringnummer: " & s_RingNo, True, "Zeile: " & LineNumber)
            Return Nothing
        Else
            oBeobachtung.Zentrale = s_Zentrale
            oBeobachtung.Ringserie = s_Ringserie
            oBeobachtung.Ringnummer = s_Ringnummer
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Category") Then s_Col = NZ(oRow("Category"), "").ToString.Trim
        ' Only the first letter counts, case-insensitively: "o…" gives a reading and prefix "B|",
        ' "v…" a recovery and prefix "W|". For parts "AB", "C" and "123" an "o" row gets "B|AB C
        ' 123".
        If s_Col.Trim.ToLower.StartsWith("o") Then
            oBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Fund_Ablesung
            oBeobachtung.Beobachtung.ReferenzNr = "B|" & s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer
        ElseIf s_Col.Trim.ToLower.StartsWith("v") Then
            oBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Wiederfund
            oBeobachtung.Beobachtung.ReferenzNr = "W|" & s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer
        Else
            ' The "?|" reference is set only so that the error message names the ring; the row is
            ' then skipped.
            oBeobachtung.Beobachtung.ReferenzNr = "?|" & s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer
            Me.AddError("Keine gültiger Fundtyp vorhanden (wird übersprungen).", "Category: " & s_Col, True, "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr)
            Return Nothing
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Date") Then s_Col = NZ(oRow("Date"), "").ToString.Trim
        ' Expects YYMMDD in the first six characters; a shorter value counts as having no date,
        ' and anything past the sixth character is ignored.
        If s_Col.Length > 5 Then
            s_Jahr = s_Col.Substring(0, 2)
            s_Monat = s_Col.Substring(2, 2)
            s_Tag = s_Col.Substring(4, 2)
            ' Only the year is checked here so that the CInt on the next comparison cannot throw;
            ' month and day are checked together through IsDate below.
            If Not Integer.TryParse(s_Jahr, i_Temp) Then
                Me.AddError("Kein gültiges Datum vorhanden (wird übersprungen).", "Datum: " & s_Col, True, "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr)
                Return Nothing
            End If

            ' Two-digit years above the current year's last two digits are read as 19xx, the rest
            ' as 20xx. In 2025, "980712" gives 12 July 1998 and "230615" gives 15 June 2023.
            If CInt(s_Jahr) > CInt(Now.Year.ToString.Substring(2, 2)) Then
                ' The day.month.year string is checked with IsDate before the Date is built, so an
                ' impossible day such as 310299 is logged instead of throwing.
                If IsDate(s_Tag & "." & s_Monat & ".19" & s_Jahr) Then
                    oBeobachtung.Datum = New Date(CInt("19" & s_Jahr), CInt(s_Monat), CInt(s_Tag))
                Else
                    Me.AddError("Kein gültiges Datum vorhanden (wird übersprungen).", "Datum: " & s_Col, True, "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr)
                    Return Nothing
                End If
            Else
                If IsDate(s_Tag & "." & s_Monat & ".20" & s_Jahr) Then
                    oBeobachtung.Datum = New Date(CInt("20" & s_Jahr), CInt(s_Monat), CInt(s_Tag))
                Else
                    Me.AddError("Kein gültiges Datum vorhanden (wird übersprungen).", "Datum: " & s_Col, True, "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr)
                    Return Nothing
                End If
            End If
        Else
            Me.AddError("Kein Datum vorhanden (wird übersprungen).", "", True, "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr)
            Return Nothing
        End If
        ' Set only after a date has been accepted, because every failing path above returns first.
        oBeobachtung.ID_GenauigkeitDatum = clsEnums.eGenauigkeit_Datum.GenauesDatum

        s_Col = ""
        If oRow.Table.Columns.Contains("Sex") Then s_Col = NZ(oRow("Sex"), "").ToString.Trim
        ' Asterisks are removed first, so "f*" still counts as female; any value other than f or m
        ' leaves the sex unset.
        s_Col = s_Col.Replace("*", "")
        Select Case s_Col.ToLower
            Case "f" : oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.Weiblich
            Case "m" : oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.Maennlich
        End Select

        s_Col = ""
        If oRow.Table.Columns.Contains("Location") Then s_Col = NZ(oRow("Location"), "").ToString.Trim
        ' May stay empty here; the coordinate step fills it from the nearest reference place when
        ' it is still blank.
        oBeobachtung.Ortsbezeichnung = s_Col

        s_Col = ""
        If oRow.Table.Columns.Contains("Age") Then s_Col = s_Col & NZ(oRow("Age"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            ' The order of tests matters: "juv" also contains "u", and "1k" and "2k" also contain
            ' "k", so the more specific tests come first. For example "1K" gives 18, while "1ku"
            ' already matches the "u" test and gives 14.
            If s_Col.Trim.ToLower.Contains("juv") Then
                oBeobachtung.ID_Alter = 11
            ElseIf s_Col.Trim.ToLower.Contains("u") Then
                oBeobachtung.ID_Alter = 14
            ElseIf s_Col.Trim.ToLower.StartsWith("1k") Then
                oBeobachtung.ID_Alter = 18
            ElseIf s_Col.Trim.ToLower.StartsWith("2k") Then
                oBeobachtung.ID_Alter = 19
            ElseIf s_Col.Trim.ToLower.Contains("k") Then
                oBeobachtung.ID_Alter = 24
            End If

            s_RecoverCode.Append("Age: " & s_Col)
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Colony") Then s_Col = s_Col & NZ(oRow("Colony"), "").ToString.Trim
        If oRow.Table.Columns.Contains("Nest no.") Then s_Col = s_Col & NZ(oRow("Nest no."), "").ToString.Trim
        If s_Col.Trim <> "" Then
            ' Uses the age set just above: ages 13 to 18 (for example 14 from "u" or 18 from "1k")
            ' set ID_BStatus_3, all others, including no age at all, set ID_BStatus_2.
            Select Case oBeobachtung.ID_Alter
                Case 13 To 18
                    oBeobachtung.ID_BStatus_3 = 475
                Case Else
                    oBeobachtung.ID_BStatus_2 = 456
            End Select
        End If

        s_Col = ""
        ' Both spellings of the column are concatenated, so a table with either header works.
        If oRow.Table.Columns.Contains("Colour-code") Then s_Col = s_Col & NZ(oRow("Colour-code"), "").ToString.Trim
        If oRow.Table.Columns.Contains("Colour code") Then s_Col = s_Col & NZ(oRow("Colour code"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            ' Exactly one slash is required, with left-leg rings before it and right-leg rings
            ' after it; any other shape leaves the colour-ring fields unset without an error. The
            ' result has the form "left(LI),right(RE)".
            a_Temp = s_Col.Split("/"c)
            If a_Temp.Length = 2 Then
                s_Sonderkennzeichen_links = Me.ParseFarbringe_Zwergseeschwalbe(a_Temp(0).Trim)
                s_Sonderkennzeichen_rechts = Me.ParseFarbringe_Zwergseeschwalbe(a_Temp(1).Trim)
                oBeobachtung.Sonderkennzeichen = s_Sonderkennzeichen_links & "(LI)," & s_Sonderkennzeichen_rechts & "(RE)"
                oBeobachtung.ID_ArtSonderkennzeichen = 486
                oBeobachtung.ID_InhaltSonderkennzeichen = 495
            End If
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Recovery code") Then s_Col = s_Col & NZ(oRow("Recovery code"), "").ToString.Trim
        If oRow.Table.Columns.Contains("Recovery-code") Then s_Col = s_Col & NZ(oRow("Recovery-code"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            If s_Col.Length > 0 Then 'Status
                ' The first character gives the breeding status. For ages 13 to 18 it gives the
                ' same result as the Colony step. For other ages, "A" or "C" puts 455 into
                ' ID_BStatus_2, replacing the 456 that a Colony value may have set.
                s_Temp = s_Col.Substring(0, 1)
                Select Case s_Temp.ToUpper
                    Case "B"
                        Select Case oBeobachtung.ID_Alter
                            Case 13 To 18
                                oBeobachtung.ID_BStatus_3 = 475
                            Case Else
                                oBeobachtung.ID_BStatus_2 = 456
                        End Select
                    Case "A", "C"
                        Select Case oBeobachtung.ID_Alter
                            Case 13 To 18
                                oBeobachtung.ID_BStatus_3 = 475
                            Case Else
                                oBeobachtung.ID_BStatus_2 = 455
                        End Select

                End Select
            End If

            If s_Col.Length > 2 Then 'Zustand
                ' The third character selects the find condition; the second character is not
                ' read. Characters other than 0 to 9 leave the condition unset.
                s_Temp = s_Col.Substring(2, 1)
                Select Case s_Temp.ToUpper
                    Case "0" : oBeobachtung.ID_Fundzustand = 397
                    Case "1" : oBeobachtung.ID_Fundzustand = 398
                    Case "2" : oBeobachtung.ID_Fundzustand = 399
                    Case "3" : oBeobachtung.ID_Fundzustand = 400
                    Case "4" : oBeobachtung.ID_Fundzustand = 401
                    Case "5" : oBeobachtung.ID_Fundzustand = 401
                    Case "6" : oBeobachtung.ID_Fundzustand = 405
                    Case "7" : oBeobachtung.ID_Fundzustand = 402
                    Case "8" : oBeobachtung.ID_Fundzustand = 403
                    Case "9" : oBeobachtung.ID_Fundzustand = 406
                End Select
            End If

            ' Characters four and five hold the cause code. For "B0628" the status is B, condition
            ' "6" gives 405 and cause "28" gives 331, while 405 is kept because 402 is applied
            ' only when no condition is set yet.
            If s_Col.Length > 4 Then 'Ursache
                s_Temp = s_Col.Substring(3, 2)
                Select Case s_Temp.Trim
                    Case "28", "29" 'Gefunden - toter Vogel
                        If oBeobachtung.ID_Fundzustand = 0 Then oBeobachtung.ID_Fundzustand = 402
                        oBeobachtung.ID_Fundursache = 331
                        If s_Temp.Trim = "29" Then 'Gefunden - Ring abgefallen
                            oBeobachtung.ID_VerifikationRing = 510
                        End If
                    Case "20" 'Beringt
                        oBeobachtung.ID_Fundursache = 328
                    Case Else
                        ' Other cause codes are looked up in the mapping table; a result of 0 or
                        ' less leaves the cause unset.
                        i_Temp = Me.Mapping_Euring.Get_ID_Fundursache(s_Temp)
                        If i_Temp > 0 Then oBeobachtung.ID_Fundursache = i_Temp
                End Select
            End If

        End If

        s_Col = ""
        ' NaN marks "not parsed", so the check after this block can tell a failed parse from a
        ' real value.
        Dim d_GeoX As Double = Double.NaN
        Dim d_GeoY As Double = Double.NaN
        If oRow.Table.Columns.Contains("Coordinates") Then s_Col = s_Col & NZ(oRow("Coordinates"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            a_Temp = s_Col.Split("/"c)
            ' Expects latitude and longitude separated by one slash, each at least four
            ' characters, so the two-character substrings below cannot run past the end.
            If a_Temp.Length = 2 AndAlso a_Temp(0).Trim.Length >= 4 AndAlso a_Temp(1).Trim.Length >= 4 Then
                s_Coords = a_Temp(0).Trim.ToUpper
                s_Subspecies = a_Temp(1).Trim.ToUpper

                ' The first two digits are degrees and the next two minutes; a part without "N" is
                ' negated. For "5412N" the degrees are 54 and the minutes 12.
                If s_Coords.Contains("N") Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Coords.Substring(0, 2)) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Coords.Substring(2, 2)) Then
                        d_GeoY = NORNERIO.Standard.GIS.clsFunctions.Grad2Dezimalgrad(CDbl(s_Coords.Substring(0, 2)), CDbl(s_Coords.Substring(2, 2)), 0, 10)
                    End If
                Else
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Coords.Substring(0, 2)) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Coords.Substring(2, 2)) Then
                        d_GeoY = NORNERIO.Standard.GIS.clsFunctions.Grad2Dezimalgrad(CDbl(s_Coords.Substring(0, 2)) * -1, CDbl(s_Coords.Substring(2, 2)), 0, 10)
                    End If
                End If

                ' The second part is read the same way, with only two degree digits, and counts as
                ' positive when it contains "E" or "O". For "0812E" the degrees are 8 and the
                ' minutes 12.
                If s_Subspecies.Contains("E") OrElse s_Subspecies.Contains("O") Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Subspecies.Substring(0, 2)) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Subspecies.Substring(2, 2)) Then
                        d_GeoX = NORNERIO.Standard.GIS.clsFunctions.Grad2Dezimalgrad(CDbl(s_Subspecies.Substring(0, 2)), CDbl(s_Subspecies.Substring(2, 2)), 0, 10)
                    End If
                Else
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Subspecies.Substring(0, 2)) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Subspecies.Substring(2, 2)) Then
                        d_GeoX = NORNERIO.Standard.GIS.clsFunctions.Grad2Dezimalgrad(CDbl(s_Subspecies.Substring(0, 2)) * -1, CDbl(s_Subspecies.Substring(2, 2)), 0, 10)
                    End If
                End If

            End If
        End If

        ' Both values must have parsed and they may not both be zero; otherwise the row fails
        ' below.
        If Not Double.IsNaN(d_GeoX) AndAlso Not Double.IsNaN(d_GeoY) AndAlso (d_GeoX <> 0 OrElse d_GeoY <> 0) Then
            ' The coordinate is tied to the nearest known place, and that place's reference point
            ' is used for the offset calculation.
            Dim sGUID_Ort As String = Me.Functions.GetNearGUID_Ort(d_GeoX, d_GeoY, oBeobachtung.GUID_Ort, False, False)
            oBeobachtung.GUID_Ort = sGUID_Ort
            Dim oCoord As Coordinate = Me.Mapping_Euring.Get_Referenzort_Coordinate(sGUID_Ort)
            If oBeobachtung.Ortsbezeichnung.Trim = "" Then oBeobachtung.Ortsbezeichnung = Me.Mapping_Euring.Get_Ortsbezeichnung(sGUID_Ort)

            Dim d_var_vector_Meter As Double = Me.Application.NetObjects.GISFunctions.GetLengthFromWGS84(oCoord.X, oCoord.Y, d_GeoX, d_GeoY)
            ' A point more than 30 metres from the reference place keeps its own coordinates and
            ' stores distance and bearing from that place. A closer point snaps to the reference
            ' coordinates with a zero offset.
            If d_var_vector_Meter > 30 Then
                Dim d_var_vector_Grad As Double = Me.Application.NetObjects.GISFunctions.GetAngle(oCoord.X, oCoord.Y, d_GeoX, d_GeoY)
                oBeobachtung.Vector_Meter = CInt(d_var_vector_Meter)
                oBeobachtung.Vector_Grad = CInt(d_var_vector_Grad)
                oBeobachtung.xWGS84 = d_GeoX
                oBeobachtung.yWGS84 = d_GeoY
            Else
                oBeobachtung.Vector_Meter = 0
                oBeobachtung.Vector_Grad = 0
                oBeobachtung.xWGS84 = oCoord.X
                oBeobachtung.yWGS84 = oCoord.Y
            End If

            oBeobachtung.ID_Toleranz = clsEnums.eToleranz.Metergenau
        Else
            ' At this point s_Col still holds the Coordinates text, which separates an unparseable
            ' value from a missing one for the error message.
            If s_Col.Trim <> "" Then
                Me.AddError("Keine gültige Koordinate vorhanden (wird übersprungen).", "Koordinate: " & s_Col, True, "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr)
                Return Nothing
            Else
                Me.AddError("Keine Koordinate vorhanden (wird übersprungen).", "", True, "Zeile: " & LineNumber & ", Ringnummer: " & oBeobachtung.Beobachtung.ReferenzNr)
                Return Nothing
            End If
        End If

        'Ringverweise adden
        s_Col = ""
        ' Adult rings become parent references. The helper overwrites s_Zentrale, s_Ringserie and
        ' s_Ringnummer, which the observation no longer needs because it already stores its own
        ' parts. A ring number that cannot be parsed is skipped without an error.
        If oRow.Table.Columns.Contains("Adult 1") Then s_Col = s_Col & NZ(oRow("Adult 1"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            If Me.ParseRingnummer_Zwergseeschwalbe(s_Col, s_Zentrale, s_Ringserie, s_Ringnummer) Then
                Me.AddNestverweise(s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer, clsEnums.eVerweisTyp.Altvogel, oBeobachtung)
            End If
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Adult 2") Then s_Col = s_Col & NZ(oRow("Adult 2"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            If Me.ParseRingnummer_Zwergseeschwalbe(s_Col, s_Zentrale, s_Ringserie, s_Ringnummer) Then
                Me.AddNestverweise(s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer, clsEnums.eVerweisTyp.Altvogel, oBeobachtung)
            End If
        End If

        s_Col = ""
        ' Either the "Child" or the "Chick" header is accepted for each chick ring; each one found
        ' becomes a chick reference.
        If oRow.Table.Columns.Contains("Child 1") Then s_Col = s_Col & NZ(oRow("Child 1"), "").ToString.Trim
        If oRow.Table.Columns.Contains("Chick 1") Then s_Col = s_Col & NZ(oRow("Chick 1"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            If ParseRingnummer_Zwergseeschwalbe(s_Col, s_Zentrale, s_Ringserie, s_Ringnummer) Then
                AddNestverweise(s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer, clsEnums.eVerweisTyp.Jungvogel, oBeobachtung)
            End If
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Child 2") Then s_Col = s_Col & NZ(oRow("Child 2"), "").ToString.Trim
        If oRow.Table.Columns.Contains("Chick 2") Then s_Col = s_Col & NZ(oRow("Chick 2"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            If ParseRingnummer_Zwergseeschwalbe(s_Col, s_Zentrale, s_Ringserie, s_Ringnummer) Then
                AddNestverweise(s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer, clsEnums.eVerweisTyp.Jungvogel, oBeobachtung)
            End If
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Child 3") Then s_Col = s_Col & NZ(oRow("Child 3"), "").ToString.Trim
        If oRow.Table.Columns.Contains("Chick 3") Then s_Col = s_Col & NZ(oRow("Chick 3"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            If ParseRingnummer_Zwergseeschwalbe(s_Col, s_Zentrale, s_Ringserie, s_Ringnummer) Then
                AddNestverweise(s_Zentrale & " " & s_Ringserie & " " & s_Ringnummer, clsEnums.eVerweisTyp.Jungvogel, oBeobachtung)
            End If
        End If

        'Zusätzliche Daten
        s_Col = ""
        If oRow.Table.Columns.Contains("Weight") Then s_Col = s_Col & NZ(oRow("Weight"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            ' Slashes are removed before the numeric check. A value that is still not numeric
            ' leaves the weight unset without an error.
            s_Col = s_Col.Replace("/", "").Trim
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Col.Trim) Then
                oBeobachtung.Gewicht = CDbl(s_Col.Trim)
            End If
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Wing") Then s_Col = s_Col & NZ(oRow("Wing"), "").ToString.Trim
        If s_Col.Trim <> "" Then
            ' Same handling as the weight: slashes are stripped and non-numeric text is ignored.
            s_Col = s_Col.Replace("/", "").Trim
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s_Col.Trim) Then
                oBeobachtung.Fluegellaenge = CDbl(s_Col.Trim)
            End If
        End If

        s_Col = ""
        If oRow.Table.Columns.Contains("Recovery code") Then s_Col = s_Col & NZ(oRow("Recovery code"), "").ToString.Trim
        If s_Col.Trim <> "" Then s_RecoverCode.Append("Recovery code: " & s_Col)

        s_Col = ""
        If oRow.Table.Columns.Contains("Breeding success") Then s_Col = s_Col & NZ(oRow("Breeding success"), "").ToString.Trim
        If s_Col.Trim <> "" Then s_RecoverCode.Append("Breeding success: " & s_Col)

        ' Every required-field failure above has already returned Nothing, so reaching this point
        ' means the row was converted.
        If bOK OrElse Force Then
            Return oBeobachtung
        Else
            Return Nothing
        End If

    End Function


#End Region

End Class
