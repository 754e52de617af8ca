' Builds one export line per bird observation in two layouts, a fixed-width BirdBase recovery
' record and a pipe-separated EURING record. Both functions append fields in a fixed order to a
' StringBuilder through SetLineText, each with its own width, flag and fill character, so the
' append order is the column layout. Codes come from the BirdBaseMapping, Mapping_BirdBase and
' Mapping_Euring lookups, and coordinates are split into degrees, minutes and seconds by
' Dezimalgrad2Grad_ex. In the BirdBase record the UseVersion4 flag drops, adds or widens some
' fields, which shifts every later column between the two numberings given in the column comments.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsConverter_BirdBase

    ''' <summary>
    ''' Returns an empty string for any observation whose find type is neither Wiederfund nor
    ''' Totfund. Otherwise it builds the line and uppercases it as a whole. oAlias is reused: it
    ''' first holds the extra ring and then the renumbering, and only the renumbering value reaches
    ''' the alias ring field at columns 26-34.
    ''' </summary>
    Private Function WriteLine_BeriHidd_Wiederfunde(oBeobachtung As clsBirdBaseBeobachtung, UseVersion4 As Boolean) As String
        Dim sbNewLine As New StringBuilder
        Dim sBemerkungText As New StringBuilder
        Dim iLen As Integer = 0
        Dim sText As String
        Dim iGrad As Integer
        Dim iMinuten As Integer
        Dim iSekunden As Integer
        Dim oAlias As clsRingnummerAlias

        If Not (oBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Wiederfund Or oBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Totfund) Then
            Return ""
        End If

        '1-3
        sbNewLine.Append(SetLineText(GetZentraleText(oBeobachtung.Zentrale), 3, False))
        '4-12
        sText = oBeobachtung.Ringserie
        ' A series of "k.a.", in any case and with surrounding spaces, is written as no series, so
        ' the ring number gets the whole field.
        If sText.Trim.ToLower = "k.a." Then sText = ""
        ' Series and number share nine columns. For series "AB" the number gets 9 - 2 = 7 columns
        ' with fill "0"; with an empty series it gets all 9.
        iLen = 9 - sText.Length
        sbNewLine.Append(SetLineText(sText, sText.Length, False))
        sbNewLine.Append(SetLineText(oBeobachtung.Ringnummer, iLen, True, "0"))
        '13-15
        sText = CStr(0)
        ' Columns 13-15 always get "0" with fill "0".
        sbNewLine.Append(SetLineText(sText, 3, True, "0"))
        '16
        sText = Application.NetObjects.BirdBaseMapping.Get_VerifikationRingCode(oBeobachtung.ID_VerifikationRing)
        ' An unmapped verification ID becomes "0" rather than a blank column.
        If sText.Trim = "" Then sText = "0"
        sbNewLine.Append(SetLineText(sText, 1, False))
        '17
        sText = ""
        oAlias = oBeobachtung.FirstZusatzring
        If oAlias IsNot Nothing Then sText = "Z"
        sbNewLine.Append(SetLineText(sText, 1, False))
        '18
        sText = ""
        ' This overwrites the extra-ring alias taken just above. From here on oAlias is the first
        ' renumbering, and the branch before column 26 tests only that.
        oAlias = oBeobachtung.FirstUmberingung
        If oAlias IsNot Nothing Then sText = "U"
        sbNewLine.Append(SetLineText(sText, 1, False))
        '19
        sText = Application.NetObjects.BirdBaseMapping.Get_SKArtCode(oBeobachtung.ID_ArtSonderkennzeichen)
        sbNewLine.Append(SetLineText(sText, 1, True))
        '20
        sText = Application.NetObjects.BirdBaseMapping.Get_SKInhaltCode(oBeobachtung.ID_InhaltSonderkennzeichen)
        sbNewLine.Append(SetLineText(sText, 1, True))
        ' Version 4 leaves out these two columns, so every later field sits two columns earlier
        ' than in the older layout.
        If UseVersion4 = False Then
            '21-22
            sText = ""
            sbNewLine.Append(SetLineText(sText, 2, False))
        End If
        '23-25
        sText = ""
        sbNewLine.Append(SetLineText(sText, 3, False))
        ' The alias series and number share nine columns in the same way as the main ring. Without
        ' a renumbering, nine blank columns keep the layout aligned.
        If oAlias IsNot Nothing Then
            '26-34
            iLen = 9 - oAlias.Alias_Ringserie.Length
            sbNewLine.Append(SetLineText(oAlias.Alias_Ringserie, oAlias.Alias_Ringserie.Length, False))
            sbNewLine.Append(SetLineText(oAlias.Alias_Ringnummer, iLen, True, "0"))
        Else
            sbNewLine.Append(SetLineText("", 9, False))
        End If

        '35-41
        sText = Application.NetObjects.BirdBaseMapping.Get_Art_Kuerzel_BirdBase(oBeobachtung.ID_Art)
        sbNewLine.Append(SetLineText(sText, 7, False))

        '42
        sText = Application.NetObjects.BirdBaseMapping.Get_SEX_ID(oBeobachtung.ID_Geschlecht)
        sbNewLine.Append(SetLineText(sText, 1, False))

        '43-46
        sText = Application.NetObjects.BirdBaseMapping.Get_Alterscode(oBeobachtung.ID_Alter)
        sbNewLine.Append(SetLineText(sText, 4, False))

        '47
        sText = Application.NetObjects.BirdBaseMapping.Get_BStatCode2(oBeobachtung.ID_BStatus_2)
        sbNewLine.Append(SetLineText(sText, 1, False))

        '48-52
        sText = "0.0"
        ' A missing value is written as "0.0". The comma is replaced so the output never depends
        ' on the culture's decimal separator, and whole numbers get ".0", so 72 becomes "72.0" and
        ' 72,5 becomes "72.5".
        If oBeobachtung.Teilfederlaenge.HasValue Then
            sText = oBeobachtung.Teilfederlaenge.ToString.Replace(",", ".")
            If (Not sText.Contains(".")) Then sText &= ".0"
        End If
        sbNewLine.Append(SetLineText(sText, 5, True, " "))

        '53-57
        sText = "0.0"
        If oBeobachtung.Fluegellaenge.HasValue Then
            sText = oBeobachtung.Fluegellaenge.ToString.Replace(",", ".")
            If (Not sText.Contains(".")) Then sText &= ".0"
        End If
        sbNewLine.Append(SetLineText(sText, 5, True, " "))

        '58-64
        sText = "0.0"
        If oBeobachtung.Gewicht.HasValue Then
            sText = oBeobachtung.Gewicht.ToString.Replace(",", ".")
            If (Not sText.Contains(".")) Then sText &= ".0"
        End If
        sbNewLine.Append(SetLineText(sText, 7, True, " "))

        '65-67
        sText = ""
        sbNewLine.Append(SetLineText(sText, 3, False))

        '68 (Genauigkeit Datum)
        'Mapping verwenden (sonst Fehler, wenn ID in BirdBase anders als in NORNERIO)
        sText = Application.NetObjects.BirdBaseMapping.Get_DAG_ID(CInt(oBeobachtung.ID_GenauigkeitDatum))
        If sText.Trim = "" Then sText = "0"
        sbNewLine.Append(SetLineText(sText, 1, False))

        '69-70
        sText = ""
        ' Day, month and year are Integers assigned to a String, so day 5 becomes "5" and is then
        ' written two wide with fill "0". A missing date gives empty text in all three fields.
        If oBeobachtung.Datum.HasValue Then sText = oBeobachtung.Datum.Value.Day
        sbNewLine.Append(SetLineText(sText, 2, True, "0"))
        '71-72
        sText = ""
        If oBeobachtung.Datum.HasValue Then sText = oBeobachtung.Datum.Value.Month
        sbNewLine.Append(SetLineText(sText, 2, True, "0"))
        '73-76
        sText = ""
        If oBeobachtung.Datum.HasValue Then sText = oBeobachtung.Datum.Value.Year
        sbNewLine.Append(SetLineText(sText, 4, True, "0"))

        '77-79
        'Bewusst immer mit 2 Leerzeichen (entspricht einer Stunde), 00 war früher auch angegeben, wurde jedoch zig-mal 00 geändert
        sText = "  "
        ' Hours 0 and 1 keep the two spaces. From hour 2 upward the hour is written two wide with
        ' fill "0", for example 14 as "14". The result of SetLineText is appended directly, so
        ' this field is only two characters.
        If oBeobachtung.Datum.HasValue Then
            If oBeobachtung.Datum.Value.Hour > 1 Then
                sText = oBeobachtung.Datum.Value.Hour
                sText = SetLineText(sText, 2, True, "0")
            End If
        End If
        sbNewLine.Append(sText)

        '80
        sText = Application.NetObjects.BirdBaseMapping.Get_FundstatusCode(oBeobachtung.ID_Fundstatus)
        If sText.Trim = "" Then sText = "0"
        sbNewLine.Append(SetLineText(sText, 1, False))

        '81
        sText = Application.NetObjects.BirdBaseMapping.Get_FundzustandCode(oBeobachtung.ID_Fundzustand)
        If sText.Trim = "" Then sText = "0"
        sbNewLine.Append(SetLineText(sText, 1, False))

        '82-83
        sText = Application.NetObjects.BirdBaseMapping.Get_FundursacheCode(oBeobachtung.ID_Fundursache)
        If sText.Trim = "" Then sText = "0"
        sbNewLine.Append(SetLineText(sText, 2, False))

        '84
        sText = ""
        sbNewLine.Append(SetLineText(sText, 1, False))

        '85-86
        sText = ""
        sbNewLine.Append(SetLineText(sText, 2, False))

        '87-89
        sText = ""
        sbNewLine.Append(SetLineText(sText, 3, False))

        ' Only version 4 carries the nine-column place ID before the district key.
        If UseVersion4 Then
            '90-98
            sText = Mapping_BirdBase.Get_ID_Ort(oBeobachtung.GUID_Ort)
            sbNewLine.Append(SetLineText(sText, 9, False))
        End If

        '90/99-102
        sText = Mapping_BirdBase.Get_Kreisschluessel(oBeobachtung.GUID_Ort)
        sbNewLine.Append(SetLineText(sText, 4, False))

        '103-124/121-160
        If Not GUID_Empty(oBeobachtung.GUID_Ort) Then
            sText = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(oBeobachtung.GUID_Ort, Application.Database.OLEDBConnection)), "")
            If sText.Trim = "" Then sText = oBeobachtung.OrtsbezeichnungOrt
        Else
            sText = ""
        End If
        If UseVersion4 Then
            sbNewLine.Append(SetLineText(sText, 40, False))
        Else
            sbNewLine.Append(SetLineText(sText, 22, False))
        End If
        '125-126/161-162
        iLen = oBeobachtung.Vector_Meter
        ' Distance in metres becomes a two-digit kilometre value: 0 gives "00", over 1000 gives
        ' rounded kilometres (2600 gives "03"), and anything else, including negatives, gives
        ' "01". Math.Round rounds halves to even by default, so 2500 gives "02".
        Select Case iLen
            Case 0
                sbNewLine.Append(SetLineText("00", 2, False))
            Case Is > 1000
                sbNewLine.Append(SetLineText(CInt(Math.Round(iLen / 1000, 0)).ToString, 2, True, "0"))
            Case Else
                sbNewLine.Append(SetLineText("01", 2, False))
        End Select
        '127-128/163-164    Richtung
        iLen = oBeobachtung.Vector_Grad
        ' The compass direction text for Vector_Grad fills two columns with fill "0".
        sText = Application.NetObjects.GISFunctions.GetDirectionText(oBeobachtung.Vector_Grad, True)
        sbNewLine.Append(SetLineText(sText, 2, True, "0"))

        '129-144/165-180    Koordinaten
        iGrad = 0
        iMinuten = 0
        iSekunden = 0
        ' Latitude is written as two-digit degrees, minutes and seconds followed by N or S by its
        ' sign. Longitude follows with three-digit degrees and E or W.
        Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(oBeobachtung.yWGS84, iGrad, iMinuten, iSekunden, 0D)
        sbNewLine.Append(SetLineText(iGrad, 2, True, "0"))
        sbNewLine.Append(SetLineText(iMinuten, 2, True, "0"))
        sbNewLine.Append(SetLineText(iSekunden, 2, True, "0"))
        sbNewLine.Append(SetLineText(IIf(oBeobachtung.yWGS84 < 0, "S", "N"), 1, False))
        iGrad = 0
        iMinuten = 0
        iSekunden = 0
        Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(oBeobachtung.xWGS84, iGrad, iMinuten, iSekunden, 0D)
        sbNewLine.Append(SetLineText(iGrad, 3, True, "0"))
        sbNewLine.Append(SetLineText(iMinuten, 2, True, "0"))
        sbNewLine.Append(SetLineText(iSekunden, 2, True, "0"))
        sbNewLine.Append(SetLineText(IIf(oBeobachtung.xWGS84 < 0, "W", "E"), 1, False))

        '153-156/199-202
        sText = CInt(oBeobachtung.Tagesdifferenz).ToString
        ' A day difference of zero is written as four blanks instead of "0".
        If sText.Trim = "0" Then
            sbNewLine.Append(SetLineText("", 4, True, " "))
        Else
            sbNewLine.Append(SetLineText(sText, 4, True, " "))
        End If

        '157-159/203-205
        sText = oBeobachtung.Flugrichtung
        sbNewLine.Append(SetLineText(sText, 3, False))
        '160-162
        sText = ""  '----- Übergangsflugrichtung 1
        sbNewLine.Append(SetLineText(sText, 3, False))
        '163-164/218-219
        sText = ""  '----- Übergangsflugrichtung 2
        sbNewLine.Append(SetLineText(sText, 2, False))
        '165-169/222-226 Flugstrecke (m)
        iLen = CInt(oBeobachtung.Flugstrecke)
        Select Case iLen
            Case 0
                sbNewLine.Append(SetLineText("", 5, False, " "))
            Case Is > 1000
                sbNewLine.Append(SetLineText(Math.Round(iLen / 1000, 0), 5, True, " "))
            Case Else
                sbNewLine.Append(SetLineText("1", 5, True, " "))
        End Select
        '170-171/227-228 Kommentarcodes
        sText = ""
        sbNewLine.Append(SetLineText(sText, 2, False))
        '172-175/229-232 Sender der Meldung
        sText = ""
        sbNewLine.Append(SetLineText(sText, 4, False))
        '176-177/233-234 Farbringbezugreferenz
        sText = ""
        sbNewLine.Append(SetLineText(sText, 2, False))
        '178/235 Status
        sText = ""  '----- Status des Vorgangs
        sbNewLine.Append(SetLineText(sText, 1, False))
        '179-181
        sText = Mapping_BirdBase.Get_PRG_Prg(oBeobachtung.GUID_Herkunft)
        sbNewLine.Append(SetLineText(sText, 3, False))
        '182-185
        sText = Mapping_BirdBase.Get_Code_Beringer(oBeobachtung.GUID_Beobachter)
        sbNewLine.Append(SetLineText(sText, 4, True, "0"))

        ' A remark that is empty or only ";" after trimming is left out. The remark field is 90
        ' columns in version 4 and 30 otherwise.
        If Not (oBeobachtung.Bemerkung.Trim = "" OrElse oBeobachtung.Bemerkung.Trim = ";") Then sBemerkungText.Append(oBeobachtung.Bemerkung.Trim)
        '186-215
        If UseVersion4 Then
            sbNewLine.Append(SetLineText(sBemerkungText.ToString, 90, False))
        Else
            sbNewLine.Append(SetLineText(sBemerkungText.ToString, 30, False))
        End If


        ' Only version 4 adds four blank two-column fields and the 15-column special mark text.
        If UseVersion4 Then
            '216-217
            sText = ""
            sbNewLine.Append(SetLineText(sText, 2, False))
            '218-219
            sText = ""
            sbNewLine.Append(SetLineText(sText, 2, False))
            '220-221
            sText = ""
            sbNewLine.Append(SetLineText(sText, 2, False))
            '222-223
            sText = ""
            sbNewLine.Append(SetLineText(sText, 2, False))

            '224-238
            'Sonderkennzeichen nur bis 238 schreiben, danach sind sie für Kolonieberinger
            sText = oBeobachtung.Sonderkennzeichen.Trim
            sbNewLine.Append(SetLineText(sText, 15, False))
        End If

        '240-490
        sText = ""
        ' 250 blank columns come before the 250-column family data, so the family data always
        ' starts at the same offset.
        sbNewLine.Append(SetLineText(sText, 250, False))

        '491-740
        sText = oBeobachtung.Familienangaben(False, True, True)
        sbNewLine.Append(SetLineText(sText, 250, False))

        ' The whole line is uppercased, including the place name, remark and family text.
        WriteLine_BeriHidd_Wiederfunde = sbNewLine.ToString.ToUpper
    End Function

    ''' <summary>
    ''' Builds one pipe-separated line and puts "|" after every field. Day, month and year form one
    ''' field, and latitude and longitude together form another. The remark items go last with no
    ''' trailing separator and are joined by "|" themselves. The result is not uppercased.
    ''' </summary>
    Private Function WriteLine_EURING_2000_Plus(oBeobachtung As clsBirdBaseBeobachtung, Force_Get_PlaceCode As Boolean) As String
        Dim sbNewLine As New StringBuilder
        Dim sText As String
        Dim iLen As Integer
        Dim iGrad As Integer, iMin As Integer, iSek As Integer
        Dim sbBemerkung As New StringBuilder

        '1-3    Scheme
        sbNewLine.Append(SetLineText(oBeobachtung.Zentrale, 3, False) & "|")

        '4-5
        sText = "A0"
        sbNewLine.Append(SetLineText(sText, 2, False) & "|")

        '12-21  Ringnummer
        sText = oBeobachtung.Ringserie
        If sText.Trim.ToLower = "k.a." Then sText = ""
        ' Series and number share ten columns with "." as the number's fill, so series "AB" leaves
        ' eight columns for the number.
        iLen = 10 - sText.Length
        sbNewLine.Append(SetLineText(sText, sText.Length, False))
        sbNewLine.Append(SetLineText(oBeobachtung.Ringnummer, iLen, True, ".") & "|")

        '22     Kodierung
        sText = IIf(oBeobachtung.ID_VerifikationRing = 511, "1", "0")
        sbNewLine.Append(SetLineText(sText, 1, False) & "|")

        '23     (Art des Fundes)
        sText = Mapping_Euring.Get_Fundtyp_Euring(oBeobachtung.ID_FundTyp)
        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")

        '24-25  Sonderkennzeichen
        sText = Mapping_Euring.Get_Sonderkennzeichen_Art_Euring(oBeobachtung.ID_ArtSonderkennzeichen)
        sbNewLine.Append(SetLineText(sText, 2, False, "-") & "|")

        '26-34  Artcodes
        sText = Mapping_Euring.Get_Art_Euring(oBeobachtung.ID_Art)
        ' The same species code fills two consecutive five-column fields.
        sbNewLine.Append(SetLineText(sText, 5, True, "0") & "|")
        sbNewLine.Append(SetLineText(sText, 5, True, "0") & "|")

        '35
        sText = "N"
        sbNewLine.Append(SetLineText(sText, 1, False, "-") & "|")

        '36     Status
        sText = "0"

        ' The status is "2" only for a non-ringing record whose mapped cause code is "40" or "41",
        ' and "0" otherwise.
        If oBeobachtung.ID_FundTyp <> clsEnums.eFundTyp.Beringung Then
            Dim sCode As String = Mapping_Euring.Get_Fundursache_Euring(oBeobachtung.ID_Fundursache).Trim
            If sCode = "40" OrElse sCode = "41" Then sText = "2"
        End If

        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")

        '37-39
        sText = "Z"
        sbNewLine.Append(SetLineText(sText, 1, False, "-") & "|")
        sText = "U"
        sbNewLine.Append(SetLineText(sText, 1, False, "-") & "|")

        '40     Geschlecht
        sText = Mapping_Euring.Get_Geschlecht_Euring(oBeobachtung.ID_Geschlecht)
        ' The mapped sex code is written into two consecutive fields with fill "U", and the age
        ' code below likewise with fill "0".
        sbNewLine.Append(SetLineText(sText, 1, False, "U") & "|")
        sbNewLine.Append(SetLineText(sText, 1, False, "U") & "|")

        '41/42  Alter
        sText = Mapping_Euring.Get_Alter_Euring(oBeobachtung.ID_Alter)
        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")
        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")

        '43
        sText = "U"
        sbNewLine.Append(SetLineText(sText, 1, False, "-") & "|")

        '44-45  Nestgeschwister
        sText = "--"
        ' Without a sibling link the field is "--". With one it is "00", unless more than one
        ' sibling is counted, in which case it is the count plus one, so three siblings give "4".
        If oBeobachtung.ID_Verweistyp = clsEnums.eVerweisTyp.Nestgeschwister Then
            sText = "00"

            iLen = oBeobachtung.CountNestgeschwister
            If iLen > 1 Then
                sText = iLen + 1
            End If
        End If
        sbNewLine.Append(SetLineText(sText, 2, True, "-") & "|")

        '46-47
        sText = "99"
        sbNewLine.Append(SetLineText(sText, 2, False, "0") & "|")

        '48
        sText = "U"
        sbNewLine.Append(SetLineText(sText, 1, False, "-") & "|")

        '49-56  Datum
        If oBeobachtung.Datum.HasValue Then
            sbNewLine.Append(SetLineText(oBeobachtung.Datum.Value.Day, 2, True, "0"))
            sbNewLine.Append(SetLineText(oBeobachtung.Datum.Value.Month, 2, True, "0"))
            sbNewLine.Append(SetLineText(oBeobachtung.Datum.Value.Year, 4, True, "0") & "|")
        Else
            sbNewLine.Append(SetLineText("", 8, False, "0") & "|")
        End If

        '57     Genauigkeit Datum
        sText = Mapping_Euring.Get_Genauigkeit_Datum_Euring(oBeobachtung.ID_GenauigkeitDatum)
        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")

        '58-61  Uhrzeit
        sText = ""
        ' The time uses 24-hour "HHmm", so 07:05 becomes "0705". Without a date the field is empty
        ' text with fill "-".
        If oBeobachtung.Datum.HasValue Then sText = oBeobachtung.Datum.Value.ToString("HHmm")
        sbNewLine.Append(SetLineText(sText, 4, False, "-") & "|")

        '62-65  Code Beringungsort
        sText = Mapping_Euring.Get_PlaceCode(oBeobachtung.GUID_Ort, Force_Get_PlaceCode)
        sbNewLine.Append(SetLineText(sText, 4, False, "-") & "|")

        '66-71  Geografische Breite/Länge
        iGrad = 0
        iMin = 0
        iSek = 0
        ' The sign goes into its own character, and only the degrees pass through Math.Abs.
        ' Latitude degrees take two digits and longitude degrees three.
        Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(oBeobachtung.yWGS84, iGrad, iMin, iSek, 0D)
        sbNewLine.Append(SetLineText(IIf(oBeobachtung.yWGS84 < 0, "-", "+"), 1, False))
        sbNewLine.Append(SetLineText(Math.Abs(iGrad), 2, True, "0"))
        sbNewLine.Append(SetLineText(iMin, 2, True, "0"))
        sbNewLine.Append(SetLineText(iSek, 2, True, "0"))
        iGrad = 0
        iMin = 0
        iSek = 0
        Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(oBeobachtung.xWGS84, iGrad, iMin, iSek, 0D)
        sbNewLine.Append(SetLineText(IIf(oBeobachtung.xWGS84 < 0, "-", "+"), 1, False))
        sbNewLine.Append(SetLineText(Math.Abs(iGrad), 3, True, "0"))
        sbNewLine.Append(SetLineText(iMin, 2, True, "0"))
        sbNewLine.Append(SetLineText(iSek, 2, True, "0") & "|")

        '72     Ortsgenauigkeit
        sText = Mapping_Euring.Get_Toleranz_Euring(oBeobachtung.ID_Toleranz)
        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")

        '73     Zustand 
        If oBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung Then
            sText = "8"
        Else
            sText = Mapping_Euring.Get_Fundzustand_Euring(oBeobachtung.ID_Fundzustand)
        End If
        If sText.Trim = "" Then sText = "8"
        sbNewLine.Append(SetLineText(sText, 1, True, "0") & "|")

        '74-75  Tod und Fundumstände
        If oBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung Then
            sText = "20"
        Else
            sText = Mapping_Euring.Get_Fundursache_Euring(oBeobachtung.ID_Fundursache)
            Select Case oBeobachtung.ID_VerifikationRing
                Case 510
                    Select Case oBeobachtung.ID_ArtSonderkennzeichen
                        Case 486
                            sText = "81"

                        Case 490
                            sText = "82"

                        Case 488
                            sText = "83"

                    End Select
            End Select
        End If
        If sText.Trim = "" Then sText = "20"
        sbNewLine.Append(SetLineText(sText, 2, True, "0") & "|")

        '76
        sText = ""
        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")

        '77
        sText = "4"
        sbNewLine.Append(SetLineText(sText, 1, False, "0") & "|")

        '78-82  Entfernung
        Dim iFluestr As Integer
        ' Ringing records always count as distance 0. The thresholds match the BirdBase line: 0
        ' gives an empty field with fill "-", over 1000 m gives rounded kilometres, and otherwise
        ' "1".
        If oBeobachtung.ID_FundTyp <> clsEnums.eFundTyp.Beringung Then iFluestr = CInt(oBeobachtung.Flugstrecke) Else iFluestr = 0

        Select Case iFluestr
            Case 0
                sbNewLine.Append(SetLineText("", 5, True, "-") & "|")

            Case Is > 1000
                sbNewLine.Append(SetLineText(Math.Round(iFluestr / 1000, 0), 5, True, "0") & "|")

            Case Else
                sbNewLine.Append(SetLineText("1", 5, True, "0") & "|")

        End Select

        '83-85  Richtung (Richtung zwischen Beringungs- und Fundort in Grad, nur ausfüllen, wenn KM > 0)
        If iFluestr > 0 Then
            Dim dAngle As Double
            With oBeobachtung.Point_Beringung
                If .X <> 0 Or .Y <> 0 Then
                    dAngle = Application.NetObjects.GISFunctions.GetAngle(.X, .Y, oBeobachtung.xWGS84, oBeobachtung.yWGS84)
                    If dAngle < 0 Then dAngle = 360 + dAngle
                    sText = CInt(dAngle)
                Else
                    dAngle = Application.NetObjects.GISFunctions.GetDirectionValue(oBeobachtung.Flugrichtung)
                    If dAngle < 0 Then dAngle = 360 + dAngle
                    sText = CInt(dAngle)
                End If
            End With

            sbNewLine.Append(SetLineText(sText, 3, True, "0") & "|")
        Else
            sbNewLine.Append(SetLineText("", 3, True, "-") & "|")
        End If

        '86-90  Tagesdifferenz
        If oBeobachtung.ID_FundTyp <> clsEnums.eFundTyp.Beringung Then
            sText = oBeobachtung.Tagesdifferenz
            If sText = "0" Then sText = "-----"
            sbNewLine.Append(SetLineText(sText, 5, True, "0") & "|")
        Else
            sbNewLine.Append(SetLineText("", 5, True, "-") & "|")
        End If

        '91-137 Bemerkung
        sbBemerkung.Clear()
        ' Only positive measurements are listed, in the order wing, third primary and mass, so
        ' wing 112 and mass 20.5 give "Wing Length: 112 mm|Body Mass: 20.5 g". The numbers are
        ' concatenated with the current culture, and the comma is not replaced as it is in the
        ' BirdBase line.
        If oBeobachtung.Fluegellaenge.HasValue AndAlso oBeobachtung.Fluegellaenge.Value > 0 Then
            If sbBemerkung.Length > 0 Then sbBemerkung.Append("|")
            sbBemerkung.Append("Wing Length: " & oBeobachtung.Fluegellaenge.Value & " mm")
        End If
        If oBeobachtung.Teilfederlaenge.HasValue AndAlso oBeobachtung.Teilfederlaenge.Value > 0 Then
            If sbBemerkung.Length > 0 Then sbBemerkung.Append("|")
            sbBemerkung.Append("Third Primary: " & oBeobachtung.Teilfederlaenge.Value & " mm")
        End If
        If oBeobachtung.Gewicht.HasValue AndAlso oBeobachtung.Gewicht.Value > 0 Then
            If sbBemerkung.Length > 0 Then sbBemerkung.Append("|")
            sbBemerkung.Append("Body Mass: " & oBeobachtung.Gewicht.Value & " g")
        End If
        sbNewLine.Append(sbBemerkung.ToString)

        WriteLine_EURING_2000_Plus = sbNewLine.ToString
    End Function

End Class
