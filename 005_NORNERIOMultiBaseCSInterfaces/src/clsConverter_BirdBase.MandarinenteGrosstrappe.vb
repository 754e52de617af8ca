' Turns one imported DataRow into a BirdBase observation, with one routine for the Mandarinente
' layout and one for the Grosstrappe layout. Each column is read only if the table has it; a
' missing column behaves like an empty value. Both routines follow the same path. They clear
' LastErrors and create the observation from the class's ID_Fundtyp and GUID_Beobachter. They then
' parse the ring number through the shared Ringnummer object and fill marks, date and time, status
' fields and coordinates, placing the coordinates relative to a reference place from
' Mapping_Euring. A failed ring parse returns Nothing; date and coordinate problems only call
' AddError, and the observation is still returned.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Text
Imports NetTopologySuite.Geometries

Partial Public Class clsConverter_BirdBase

    ''' <summary>
    ''' Reads the columns Ringnummer, SKFARBE1, SKNUMMER, Datum, Zeit, Geschlecht, GK rechts, GK
    ''' hoch and UMSTAND. Returns Nothing for a null row or a ring number that cannot be parsed.
    ''' </summary>
    Private Function DataRowItemToBeobachtung_Mandarinente(oRow As DataRow, Force As Boolean, LineNumber As Integer) As BaseClasses.clsBirdBaseBeobachtung
        Dim oBeobachtung As New BaseClasses.clsBirdBaseBeobachtung(Application)
        Dim blnItemOK As Boolean
        Dim sbBemerkung As New StringBuilder
        Dim strItem As String
        Dim strZentrale As String
        Dim strRingnummer As String
        Dim strArray() As String


        Dim dblGK_R As Double
        Dim dblGK_H As Double
        Dim dblWGS84_X As Double
        Dim dblWGS84_Y As Double

        Dim strGUID As String
        Dim pRefPoint As Coordinate
        Dim dblVectorLength As Double
        Dim dblVectorangle As Double

        Dim strKennzeichen1 As String
        Dim strKennzeichen2 As String
        Dim strDatum As String
        Dim intZeit As Integer

        blnItemOK = True

        ' LastErrors is reset on every call, so it holds only the messages for this row and must
        ' be read before the next row is converted.
        LastErrors.Clear()

        If oRow Is Nothing Then
            Return Nothing
        End If

        oBeobachtung = New BaseClasses.clsBirdBaseBeobachtung(Application)
        With oBeobachtung
            .ID_FundTyp = ID_Fundtyp
            .GUID_Beobachter = GUID_Beobachter
            ' Every observation from both routines gets this same fixed source-database GUID.
            .GUID_Datenbankherkunft = "{56D3DA2D-0E04-4968-A08A-C500CBC9A92B}"
        End With

        ' The home centre code is passed to ParseRingnummer and also appears in the parse error
        ' text.
        strZentrale = "DEH"
        strRingnummer = ""
        If oRow.Table.Columns.Contains("Ringnummer") = True Then
            strRingnummer = NZ(oRow.Item("Ringnummer"), "").ToString.Trim
        End If

        ' A first reference is built from the raw ring text so that the parse error below can name
        ' the row. Fund_Ablesung gives the prefix "B|" and every other find type gives "W|".
        If ID_Fundtyp = clsEnums.eFundTyp.Fund_Ablesung Then
            oBeobachtung.Beobachtung.ReferenzNr = "B|" & strRingnummer
        Else
            oBeobachtung.Beobachtung.ReferenzNr = "W|" & strRingnummer
        End If


        If Ringnummer.ParseRingnummer(strRingnummer, strZentrale) = False Then
            AddError("Die Ringnummer für die Heimatzentrale konnte nicht ermittelt werden. Die Beobachtung wird übersprungen.", "Zentrale: " & strZentrale & ", Ringnummer: " & strRingnummer, True, "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
            Return Nothing
        End If

        ' After a successful parse the shared Ringnummer object holds the parsed parts. An empty
        ' series is stored as "00".
        oBeobachtung.Zentrale = Ringnummer.Zentrale
        If Ringnummer.Ringserie.Trim = "" Then
            Ringnummer.Ringserie = "00"
        End If
        oBeobachtung.Ringserie = Ringnummer.Ringserie
        oBeobachtung.Ringnummer = Ringnummer.Ringnummer

        ' The reference is rebuilt from the formatted ring text, replacing the raw-input version
        ' used for the error message.
        If ID_Fundtyp = clsEnums.eFundTyp.Fund_Ablesung Then
            oBeobachtung.Beobachtung.ReferenzNr = "B|" & oBeobachtung.RingnummerText(True, False, "")
        Else
            oBeobachtung.Beobachtung.ReferenzNr = "W|" & oBeobachtung.RingnummerText(True, False, "")
        End If

        oBeobachtung.Flag_Gedruckt = True

        strKennzeichen1 = ""
        If oRow.Table.Columns.Contains("SKFARBE1") = True Then
            strKennzeichen1 = NZ(oRow.Item("SKFARBE1"), "").ToString.Trim.ToUpper
        End If

        strKennzeichen2 = ""
        If oRow.Table.Columns.Contains("SKNUMMER") = True Then
            strKennzeichen2 = NZ(oRow.Item("SKNUMMER"), "").ToString.Trim.ToUpper
        End If

        'Sonderkennzeichen
        If strKennzeichen1 <> "" OrElse strKennzeichen2 <> "" Then
            oBeobachtung.ID_ArtSonderkennzeichen = 486
            oBeobachtung.ID_InhaltSonderkennzeichen = 499
            oBeobachtung.ID_VerifikationRing = clsEnums.eVerifikationRing.nicht_abgelesen
            oBeobachtung.Sonderkennzeichen = strKennzeichen1 & "-" & strKennzeichen2
        End If


        strDatum = ""
        If oRow.Table.Columns.Contains("Datum") = True Then
            strDatum = NZ(oRow.Item("Datum"), "").ToString.Trim
        End If

        intZeit = 0
        strItem = ""
        If oRow.Table.Columns.Contains("Zeit") = True Then
            strItem = NZ(oRow.Item("Zeit"), "").ToString.Trim
        End If
        ' Only whole hours 1 to 23 are accepted. "0", "24" or non-numeric text leave intZeit at 0,
        ' which below means a date without a time, so midnight cannot be recorded.
        If IsNumber(strItem) = True Then
            If CInt(strItem) > 0 AndAlso CInt(strItem) <= 23 Then
                intZeit = CInt(strItem)
            End If
        End If


        If strDatum.Trim <> "" Then
            ' The parts are read as month-day-year. For example, "10-07-2005" is checked as
            ' "07.10.2005" and becomes 7 October 2005. Any count of parts other than three adds a
            ' date error.
            If strDatum.Contains("-") = True Then
                'Datum liegt als "10-07-2005" vor
                strArray = strDatum.Trim.Split("-")
                If strArray.Length = 3 Then
                    If IsDate(strArray(1).Trim & "." & strArray(0).Trim & "." & strArray(2).Trim) = True Then
                        If intZeit > 0 Then
                            oBeobachtung.Datum = New Date(strArray(2), strArray(0), strArray(1), intZeit, 0, 0)
                        Else
                            oBeobachtung.Datum = New Date(strArray(2), strArray(0), strArray(1))
                        End If
                    Else
                        AddError("Keine gültige Datumsangabe vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                    End If
                Else
                    AddError("Keine gültige Datumsangabe vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
                End If

            Else
                ' Non-dashed text is checked with IsDate. If it fails, Datum stays unset and no
                ' error is added.
                If IsDate(strDatum) = True Then
                    If intZeit > 0 Then
                        oBeobachtung.Datum = New Date(CDate(strDatum).Year, CDate(strDatum).Month, CDate(strDatum).Day, intZeit, 0, 0)
                    Else
                        oBeobachtung.Datum = CDate(strDatum)
                    End If
                End If
            End If
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("Geschlecht") = True Then
            strItem = NZ(oRow.Item("Geschlecht"), "").ToString.Trim
        End If

        If strItem.Trim <> "" Then
            ' "m" maps to male, and "w" or "f" map to female. Any other value is kept in the
            ' remarks as "Geschlecht: …".
            Select Case strItem.Trim.ToLower
                Case "m"
                    oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.Maennlich
                Case "w", "f"
                    oBeobachtung.ID_Geschlecht = clsEnums.eGeschlecht.Weiblich
                Case ""
                    'nichts;passt
                Case Else
                    If sbBemerkung.Length > 0 Then sbBemerkung.Append(vbCrLf)
                    sbBemerkung.Append("Geschlecht: " & strItem.Trim)
            End Select

        End If

        strItem = ""
        If oRow.Table.Columns.Contains("GK rechts") = True Then
            strItem = NZ(oRow.Item("GK rechts"), "").ToString.Trim
        End If

        ' GK values are read through CLng, so they are whole numbers. A missing or non-numeric
        ' value stays 0.
        If IsNumber(strItem) = True Then
            dblGK_R = CLng(strItem)
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("GK hoch") = True Then
            strItem = NZ(oRow.Item("GK hoch"), "").ToString.Trim
        End If

        If IsNumber(strItem) = True Then
            dblGK_H = CLng(strItem)
        End If

        ' ProjectPoint is called with the codes 31468 and 4326. On failure both values are zeroed,
        ' so the coordinate counts as missing below. On success the code uses dblGK_R and dblGK_H
        ' as the projected position.
        If Application.NetObjects.Projection.ProjectPoint(dblGK_R, dblGK_H, 31468, 4326) = False Then
            dblGK_R = 0
            dblGK_H = 0
        End If

        ' 0/0 marks a missing coordinate; one non-zero axis is enough to continue.
        If dblGK_R <> 0 OrElse dblGK_H <> 0 Then
            dblWGS84_X = dblGK_R
            dblWGS84_Y = dblGK_H


            ' The nearest place GUID is looked up from the position, with the current GUID_Ort
            ' passed in. That GUID then selects the reference point and the place name.
            strGUID = Functions.GetNearGUID_Ort(dblWGS84_X, dblWGS84_Y, oBeobachtung.GUID_Ort, False, False)
            oBeobachtung.GUID_Ort = strGUID

            pRefPoint = Mapping_Euring.Get_Referenzort_Coordinate(strGUID)

            ' A place name already set is kept; only an empty one is filled from the mapping.
            If oBeobachtung.Ortsbezeichnung.Trim = "" Then
                oBeobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(strGUID)
            End If

            ' Distance and bearing are measured from the reference point to the observation. The
            ' angle is computed only for a distance above 0, so a point on the reference keeps 0
            ' degrees. CInt rounds both values, so 1234.6 m is stored as 1235.
            dblVectorLength = Application.NetObjects.GISFunctions.GetLengthFromWGS84(pRefPoint.X, pRefPoint.Y, dblWGS84_X, dblWGS84_Y)
            If dblVectorLength > 0 Then
                dblVectorangle = Application.NetObjects.GISFunctions.GetAngle(pRefPoint.X, pRefPoint.Y, dblWGS84_X, dblWGS84_Y)
            End If

            oBeobachtung.Vector_Meter = CInt(dblVectorLength)
            oBeobachtung.Vector_Grad = CInt(dblVectorangle)

            oBeobachtung.xWGS84 = dblWGS84_X
            oBeobachtung.yWGS84 = dblWGS84_Y
            ' Projected Gauss-Krüger input is stored with the 2000 m tolerance class, while the
            ' Grosstrappe routine uses the 100 m class.
            oBeobachtung.ID_Toleranz = clsEnums.eToleranz.Bis_2000_Meter
        Else
            AddError("Keine gültige Koordinate vorhanden.", , , "ID: " & oBeobachtung.Beobachtung.ReferenzNr)
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("UMSTAND") = True Then
            strItem = NZ(oRow.Item("UMSTAND"), "").ToString.Trim
        End If

        ' Only the exact codes "528" and "628" set finding fields. Any other value is dropped,
        ' with no remark added.
        Select Case strItem
            Case "528"
                oBeobachtung.ID_Fundzustand = clsEnums.eFundzustand.Fund_Funktion_vorhanden_entfernt
                oBeobachtung.ID_Fundursache = clsEnums.eFundursache.Vom_Ring_entfernt
            Case "628"
                oBeobachtung.ID_Fundzustand = 403
                oBeobachtung.ID_Fundursache = clsEnums.eFundursache.Vom_Ring_entfernt
        End Select

        oBeobachtung.Bemerkung = sbBemerkung.ToString


        ' Errors added after the ring parse do not stop the observation from being returned.
        If blnItemOK = True OrElse Force = True Then
            Return oBeobachtung
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Reads ornithoID, Ringnummer or Ringnumber, Farbring, Bemerkungen, Fundzustand, Fundursache,
    ''' Beobachter, Brutstatus, Datum, Uhrzeit and the WGS84 columns. Messages include LineNumber so
    ''' the source row can be found.
    ''' </summary>
    Private Function DataRowItemToBeobachtung_Grosstrappe(oRow As DataRow, Force As Boolean, LineNumber As Integer) As BaseClasses.clsBirdBaseBeobachtung
        Dim oBeobachtung As New BaseClasses.clsBirdBaseBeobachtung(Application)
        Dim blnItemOK As Boolean
        Dim sbBemerkung As New StringBuilder
        Dim strItem As String

        Dim strZentrale As String
        Dim intOrnithoID As Integer
        Dim strRingnummer As String
        Dim strFarbring As String
        Dim strCode As String

        Dim strKomplettFarbring As String
        Dim intLenFarbring As Integer
        Dim strZusatz As String
        Dim strKomplett As String

        Dim strDatum As String
        Dim intZeit_H As Integer
        Dim intZeit_M As Integer
        Dim strArray() As String

        Dim dblWGS84_X As Double
        Dim dblWGS84_Y As Double

        Dim strGUID As String
        Dim pRefPoint As Coordinate
        Dim dblVectorLength As Double
        Dim dblVectorangle As Double


        blnItemOK = True

        LastErrors.Clear()

        If oRow Is Nothing Then
            Return Nothing
        End If

        oBeobachtung = New BaseClasses.clsBirdBaseBeobachtung(Application)
        With oBeobachtung
            .ID_FundTyp = ID_Fundtyp
            .GUID_Beobachter = GUID_Beobachter
            .GUID_Datenbankherkunft = "{56D3DA2D-0E04-4968-A08A-C500CBC9A92B}"
        End With


        strZentrale = "DEH"


        strRingnummer = ""
        ' ornithoID is taken only when it is numeric; otherwise it stays 0. It becomes the
        ' ReferenzNr cited in every message.
        If oRow.Table.Columns.Contains("ornithoID") = True AndAlso IsNumber(NZ(oRow.Item("ornithoID"), "").ToString.Trim) = True Then
            intOrnithoID = NZ(oRow.Item("ornithoID"), "").ToString.Trim
        End If

        If oRow.Table.Columns.Contains("Ringnummer") = True Then
            strRingnummer = NZ(oRow.Item("Ringnummer"), "").ToString.Trim
        End If

        ' When both columns exist, Ringnumber is read last and so overrides Ringnummer.
        If oRow.Table.Columns.Contains("Ringnumber") = True Then
            strRingnummer = NZ(oRow.Item("Ringnumber"), "").ToString.Trim
        End If

        oBeobachtung.Beobachtung.ReferenzNr = intOrnithoID

        ' A row without a ring number is skipped before parsing.
        If strRingnummer.Trim = "" Then
            AddError("Es ist keine Ringnummer vorhanden. Die Beobachtung wird übersprungen.", , True, "ID_Sighting: " & oBeobachtung.Beobachtung.ReferenzNr & ", Zeile: " & LineNumber)
            Return Nothing
        End If

        If Ringnummer.ParseRingnummer(strRingnummer, strZentrale) = False Then
            AddError("Die Ringnummer für die Heimatzentrale konnte nicht ermittelt werden. Die Beobachtung wird übersprungen.", "Zentrale: " & strZentrale & ", Ringnummer: " & strRingnummer, True, "ID_Sighting: " & oBeobachtung.Beobachtung.ReferenzNr & ", Zeile: " & LineNumber)
            Return Nothing
        End If

        oBeobachtung.Zentrale = Ringnummer.Zentrale
        If Ringnummer.Ringserie.Trim = "" Then
            Ringnummer.Ringserie = "00"
        End If
        oBeobachtung.Ringserie = Ringnummer.Ringserie
        oBeobachtung.Ringnummer = Ringnummer.Ringnummer

        oBeobachtung.Flag_Gedruckt = True

        oBeobachtung.ID_Art = clsEnums.eArt.Großtrappe


        strFarbring = ""
        If oRow.Table.Columns.Contains("Farbring") = True Then
            strFarbring = NZ(oRow.Item("Farbring"), "").ToString.Trim
        End If

        ' The code is matched against both the keys and the values of Mapping_Colors_Items,
        ' ignoring case and surrounding spaces. A side note in brackets is split off first and
        ' written back at the end.
        strKomplettFarbring = strFarbring.Trim.ToUpper
        If strKomplettFarbring <> "" Then
            'Der Farbring ist nicht immer eindeutig erkennbar.
            'Es kann z.B.: "GELB (Rechts)" vorkommen - das "Rechts" muss als Zusatz gespeichert werden
            'Oder es kommt "Gelb-Blau" vor, oder sogar "Gelb-Blau-grau"
            'Es muss also der Code "GE" von den ganzen Teilcodes mit Bindestrich zerlegt werden und zuerst der passende Code-Key in der Table_Color() aufgefunden,
            'danach die Teile einzeln überprüft werden.
            strZusatz = ""
            strCode = ""
            ' "(LINKS)" is checked before "(RECHTS)", so only one side note is kept.
            If strKomplettFarbring.Contains("(LINKS)") = True Then
                strZusatz = "(LI)"
                strKomplettFarbring = strKomplettFarbring.Replace("(LINKS)", "").Trim
            ElseIf strKomplettFarbring.Contains("(RECHTS)") = True Then
                strZusatz = "(RE)"
                strKomplettFarbring = strKomplettFarbring.Replace("(RECHTS)", "").Trim
            End If

            ' The loop tries the longest prefix first, dropping one character per pass until a key
            ' or value matches or the length reaches 0. For example, "GELB-BLAU" tries
            ' "GELB-BLAU", then "GELB-BLA", and so on until a prefix such as "GELB" matches a
            ' mapped value.
            intLenFarbring = strKomplettFarbring.Length
            Do
                strFarbring = strKomplettFarbring.Substring(0, intLenFarbring)
                For Each strKey As String In Mapping_BirdBase.Mapping_Colors_Items.Keys
                    If strKey.Trim.ToUpper = strFarbring Then
                        strCode = strKey.Trim.ToUpper
                        Exit Do
                    End If
                    If Mapping_BirdBase.Mapping_Colors_Items(strKey).Trim.ToUpper = strFarbring Then
                        strCode = strKey.Trim.ToUpper
                        Exit Do
                    End If
                Next
                ' "BRONZE" is accepted as a prefix even if the mapping does not contain it.
                Select Case strFarbring
                    Case "BRONZE"
                        strCode = "BN"
                        Exit Do
                End Select

                intLenFarbring -= 1
                If intLenFarbring <= 0 Then
                    Exit Do
                End If
            Loop

            ' A matched key that is itself "BRONZE" or "ALU" is stored as "BN" or "MET".
            Select Case strCode.Trim.ToUpper
                Case "BRONZE"
                    strCode = "BN"
                Case "ALU"
                    strCode = "MET"
            End Select

            ' The matched prefix is removed together with one leading dash. Continuing the
            ' example, "GELB-BLAU (RECHTS)" with key "GE" becomes "GE-BLAU(RE)". A bare "GELB"
            ' gives "GE-". Without a match, the uppercased text is stored unchanged.
            If strCode.Trim <> "" Then
                strKomplettFarbring = strKomplettFarbring.Replace(strFarbring, "").Trim
                If strKomplettFarbring.StartsWith("-") = True Then
                    strKomplettFarbring = strKomplettFarbring.Substring(1)
                End If
                strKomplett = (strCode & "-" & strKomplettFarbring & strZusatz).Trim
            Else
                strKomplett = (strKomplettFarbring & strZusatz).Trim
            End If

            oBeobachtung.Sonderkennzeichen = strKomplett
            oBeobachtung.ID_ArtSonderkennzeichen = 486
            oBeobachtung.ID_InhaltSonderkennzeichen = 499
        End If

        ' Free remarks come first, and later notes follow on new lines. vbCrLf is added only
        ' between entries.
        strItem = ""
        If oRow.Table.Columns.Contains("Bemerkungen") = True Then
            strItem = NZ(oRow.Item("Bemerkungen"), "").ToString.Trim
        End If

        If strItem.Trim <> "" Then
            If sbBemerkung.Length > 0 Then sbBemerkung.Append(vbCrLf)
            sbBemerkung.Append(strItem.Trim)
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("Fundzustand") = True Then
            strItem = NZ(oRow.Item("Fundzustand"), "").ToString.Trim
        End If

        ' Any text containing "totfund" in any case sets the find state. Other text goes to the
        ' remarks. An empty column sets both the state and the cause fields.
        If strItem.Trim <> "" Then
            If strItem.ToLower.Contains("Totfund".ToLower) = True Then
                oBeobachtung.ID_Fundzustand = 398
            Else
                If sbBemerkung.Length > 0 Then sbBemerkung.Append(vbCrLf)
                sbBemerkung.Append("Fundzustand: " & strItem.Trim)
            End If
        Else
            oBeobachtung.ID_Fundzustand = clsEnums.eFundzustand.Fund_Funktion_vorhanden_entfernt
            oBeobachtung.ID_Fundursache = clsEnums.eFundursache.Vom_Ring_entfernt
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("Fundursache") = True Then
            strItem = NZ(oRow.Item("Fundursache"), "").ToString.Trim
        End If

        If strItem.Trim <> "" Then
            If sbBemerkung.Length > 0 Then sbBemerkung.Append(vbCrLf)
            sbBemerkung.Append("Fundursache: " & strItem.Trim)
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("Beobachter") = True Then
            strItem = NZ(oRow.Item("Beobachter"), "").ToString.Trim
        End If

        If strItem.Trim <> "" Then
            If sbBemerkung.Length > 0 Then sbBemerkung.Append(vbCrLf)
            sbBemerkung.Append("Beobachter: " & strItem.Trim)
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("Brutstatus") = True Then
            strItem = NZ(oRow.Item("Brutstatus"), "").ToString.Trim
        End If

        ' Only "C", "C12" and "C14B", in any case, map to a breeding status. Other codes are kept
        ' in the remarks.
        If strItem.Trim <> "" Then
            Select Case strItem.Trim.ToUpper
                Case "C"
                    oBeobachtung.ID_BStatus_2 = clsEnums.eBrutstatus_2.Revier
                Case "C12"
                    oBeobachtung.ID_BStatus_2 = clsEnums.eBrutstatus_2.Brutzeitnachweis_einer_Art
                Case "C14B"
                    oBeobachtung.ID_BStatus_2 = clsEnums.eBrutstatus_2.Revier
                Case Else
                    If sbBemerkung.Length > 0 Then sbBemerkung.Append(vbCrLf)
                    sbBemerkung.Append("Brutstatus: " & strItem.Trim)
            End Select
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("Datum") = True Then
            strItem = NZ(oRow.Item("Datum"), "").ToString.Trim
        End If

        strDatum = strItem

        strItem = ""
        If oRow.Table.Columns.Contains("Uhrzeit") = True Then
            strItem = NZ(oRow.Item("Uhrzeit"), "").ToString.Trim
        End If

        ' Uhrzeit is read as a fraction of a day, with a point accepted as the decimal sign. For
        ' example, "0.6" gives 1440 × 0.6 = 864 minutes, which is 14 hours and 24 minutes. The
        ' Integer assignment rounds to whole minutes.
        If IsNumber(strItem.Replace(".", ",")) = True Then
            intZeit_M = 1440 * CDbl_DE(strItem.Replace(".", ","))
            intZeit_H = CInt(Math.Floor(intZeit_M / 60))
            intZeit_M = intZeit_M - 60 * intZeit_H
        End If

        If strDatum.Trim <> "" Then
            If strDatum.Contains("-") = True Then
                'Datum liegt als "10-07-2005" vor
                strArray = strDatum.Trim.Split("-")
                If strArray.Length = 3 Then
                    If IsDate(strArray(1).Trim & "." & strArray(0).Trim & "." & strArray(2).Trim) = True Then
                        ' A time of exactly 00:00 counts as no time, and the date is stored
                        ' without one.
                        If intZeit_H > 0 OrElse intZeit_M > 0 Then
                            oBeobachtung.Datum = New Date(strArray(2), strArray(0), strArray(1), intZeit_H, intZeit_M, 0)
                        Else
                            oBeobachtung.Datum = New Date(strArray(2), strArray(0), strArray(1))
                        End If
                    Else
                        AddError("Keine gültige Datumsangabe vorhanden.", , , "ID_Sighting: " & oBeobachtung.Beobachtung.ReferenzNr & ", Zeile: " & LineNumber)
                    End If
                Else
                    AddError("Keine gültige Datumsangabe vorhanden.", , , "ID_Sighting: " & oBeobachtung.Beobachtung.ReferenzNr & ", Zeile: " & LineNumber)
                End If
            Else
                If IsDate(strDatum) = True Then
                    If intZeit_H > 0 OrElse intZeit_M > 0 Then
                        oBeobachtung.Datum = New Date(CDate(strDatum).Year, CDate(strDatum).Month, CDate(strDatum).Day, intZeit_H, intZeit_M, 0)
                    Else
                        oBeobachtung.Datum = CDate(strDatum)
                    End If
                Else
                    ' A purely numeric Datum is read as an OLE Automation day number, and the
                    ' hours and minutes from Uhrzeit are then added. An ArgumentException from an
                    ' out-of-range number is caught, and Datum stays unset with no error.
                    If IsNumber(strDatum) = True Then
                        Try
                            oBeobachtung.Datum = Date.FromOADate(strDatum)
                            If oBeobachtung.Datum.HasValue = True Then
                                oBeobachtung.Datum = DateAdd(DateInterval.Hour, intZeit_H, oBeobachtung.Datum.Value)
                                oBeobachtung.Datum = DateAdd(DateInterval.Minute, intZeit_M, oBeobachtung.Datum.Value)
                            End If
                        Catch ex As ArgumentException
                            'nichts, passt
                        End Try
                    End If
                End If
            End If

        End If


        ' Points are changed to commas before IsNumber and CDbl_DE, so "13.4051" is passed as
        ' "13,4051". Missing or non-numeric values stay 0.
        strItem = ""
        If oRow.Table.Columns.Contains("XKoordinateWGS84") = True Then
            strItem = NZ(oRow.Item("XKoordinateWGS84"), "").ToString.Trim.Replace(".", ",")
        End If
        If IsNumber(strItem) = True Then
            dblWGS84_X = CDbl_DE(strItem)
        End If

        strItem = ""
        If oRow.Table.Columns.Contains("YKoordinateWGS84") = True Then
            strItem = NZ(oRow.Item("YKoordinateWGS84"), "").ToString.Trim.Replace(".", ",")
        End If
        If IsNumber(strItem) = True Then
            dblWGS84_Y = CDbl_DE(strItem)
        End If


        ' As above, 0/0 is treated as no coordinate. Here the values are already WGS84, so no
        ' projection step is needed.
        If dblWGS84_X <> 0 OrElse dblWGS84_Y <> 0 Then

            strGUID = Functions.GetNearGUID_Ort(dblWGS84_X, dblWGS84_Y, oBeobachtung.GUID_Ort, False, False)
            oBeobachtung.GUID_Ort = strGUID

            pRefPoint = Mapping_Euring.Get_Referenzort_Coordinate(strGUID)

            If oBeobachtung.Ortsbezeichnung.Trim = "" Then
                oBeobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(strGUID)
            End If

            dblVectorLength = Application.NetObjects.GISFunctions.GetLengthFromWGS84(pRefPoint.X, pRefPoint.Y, dblWGS84_X, dblWGS84_Y)
            If dblVectorLength > 0 Then
                dblVectorangle = Application.NetObjects.GISFunctions.GetAngle(pRefPoint.X, pRefPoint.Y, dblWGS84_X, dblWGS84_Y)
            End If

            oBeobachtung.Vector_Meter = CInt(dblVectorLength)
            oBeobachtung.Vector_Grad = CInt(dblVectorangle)

            oBeobachtung.xWGS84 = dblWGS84_X
            oBeobachtung.yWGS84 = dblWGS84_Y
            oBeobachtung.ID_Toleranz = clsEnums.eToleranz.genau_bis_100_m
        Else
            AddError("Keine gültige Koordinate vorhanden.", , , "ID_Sighting: " & oBeobachtung.Beobachtung.ReferenzNr & ", Zeile: " & LineNumber)
        End If

        oBeobachtung.Bemerkung = sbBemerkung.ToString
        ' An unset ring verification is set to 510 only when a mark is present and the finding
        ' cause equals 331. The Fundzustand step above is the only place in this routine that sets
        ' that cause.
        If oBeobachtung.ID_VerifikationRing = 0 Then
            If oBeobachtung.Sonderkennzeichen.Trim <> "" AndAlso oBeobachtung.ID_Fundursache = 331 Then
                oBeobachtung.ID_VerifikationRing = 510
            End If
        End If

        If blnItemOK = True OrElse Force = True Then
            Return oBeobachtung
        Else
            Return Nothing
        End If

    End Function

End Class
