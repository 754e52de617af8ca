' Converts one row of a bird-ringing export table into a clsBirdBaseBeobachtung, reading each
' known column only when the table actually has it. The row is first checked for a known ringing
' centre and, for the home centre, a ring number that can be parsed; if either check fails, the
' row is skipped by returning Nothing. Each later section maps one field. Coded columns become
' internal IDs, and free text that no code explains is gathered into the remark text and into user
' details. The conversion relies on class state (ID_Fundtyp, GUID_Beobachter, the Ringnummer
' parser, the Mapping_* tables) and reports problems through AddError into LastErrors.
Imports Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Assistents
Imports NetTopologySuite.Geometries

Partial Public Class clsConverter_BirdBase
    ''' <summary>
    ''' Builds an observation from oRow, or returns Nothing when oRow is Nothing or the centre or
    ''' ring number cannot be resolved; ID_FileType only selects the origin GUID, and Force is only
    ''' consulted in the final return.
    ''' </summary>
    Private Function DataRowItemToBeobachtung_Larus(ByVal oRow As DataRow, ByVal Force As Boolean, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF) As clsBirdBaseBeobachtung
        ' Holds the bearing from the reference place to the row's coordinate; stays 0 when there
        ' are no coordinates or the distance is 0.
        Dim AB = 0.0R
        Dim Ok As Boolean = True
        Dim Beobachtung As New clsBirdBaseBeobachtung(Application)
        Dim Bemerkung As New Text.StringBuilder
        Dim oZentrale As String = ""
        Dim oRingnummer As String = ""
        Dim ID As Integer = 0
        ' Reused for both wing length and weight, and reset to 0 before each.
        Dim AZR As Double = 0
        ' NStr1 and NStr2 are reused by most sections as a pair: NStr1 takes the code column and
        ' NStr2 the matching free-text column, and each section resets both first.
        Dim NStr1 As String = ""
        Dim NStr2 As String = ""
        Dim vLat As Double = 0
        Dim vLon As Double = 0
        ' Scratch text reused by several single-column sections; each section resets it before
        ' reading.
        Dim Name As String = ""
        Dim oErsterErfasser As String = ""

        ' Cleared before the null check, so LastErrors starts empty on every call, even one that
        ' returns Nothing at once.
        LastErrors.Clear()

        If oRow Is Nothing Then
            Return Nothing
        End If

        Beobachtung = New clsBirdBaseBeobachtung(Application)
        ' The same class-level ID_Fundtyp is checked against 540 further down, where that value
        ' keeps catching and finding texts out of the remarks.
        Beobachtung.ID_FundTyp = ID_Fundtyp

        ' The "ID" column is read without a Contains check, so the table must have it, since the
        ' DataRow indexer throws ArgumentException for an unknown column; this ReferenzNr is the
        ' identifier in every error message below.
        DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr = NZ(oRow("ID"), "")

        ' Only the four listed file types set an origin GUID; for any other type
        ' GUID_Datenbankherkunft keeps its constructed value.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.DoProgeBinDaten, clsEnums.eTypeBirdBaseSDF.BirdringerDaten
                DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.GUID_Datenbankherkunft = "{C48E333C-C416-4FFF-81F4-E36C0B28DD1E}"
            Case clsEnums.eTypeBirdBaseSDF.Kopenhagen, clsEnums.eTypeBirdBaseSDF.Kopenhagen_Neunredder_Exporte
                DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.GUID_Datenbankherkunft = "{72198A8C-5BDB-4DC3-86EB-28109546139D}"
        End Select

        oZentrale = ""
        If oRow.Table.Columns.Contains("OpenRingingScheme") Then oZentrale = NZ(oRow("OpenRingingScheme"), "")
        ' When a table has both columns, CentralCode is read last and wins over OpenRingingScheme.
        If oRow.Table.Columns.Contains("CentralCode") Then oZentrale = NZ(oRow("CentralCode"), "")

        ' An empty or blank centre code is reported and the row is skipped.
        If oZentrale.Trim = "" Then
            AddError("Keine gültige Zentrale vorhanden. Die Beobachtung wird übersprungen.", , True, "ID: " & DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr)
            Return Nothing
        End If

        ' A code the centre list does not know yields an empty GUID_Zentrale, so the row is
        ' reported and skipped.
        If GUID_Empty(Application.NetObjects.BirdBaseZentralen.ZentraleByCode(oZentrale).GUID_Zentrale) = True Then
            AddError("Keine gültige Zentrale vorhanden. Die Beobachtung wird übersprungen.", "Zentrale: " & oZentrale, True, "ID: " & DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr)
            Return Nothing
        End If

        If oRow.Table.Columns.Contains("OpenRingnumber") Then oRingnummer = NZ(oRow("OpenRingnumber"), "")
        ' Same precedence as the centre: Ringnumber overrides OpenRingnumber if both columns
        ' exist.
        If oRow.Table.Columns.Contains("Ringnumber") Then oRingnummer = NZ(oRow("Ringnumber"), "")

        ' Foreign centres are not parsed: the raw code and ring number are kept with "k.A." as
        ' series, but only when the BirdBase option allows it.
        If Not Application.NetObjects.BirdBaseZentralen.ZentraleByCode(oZentrale).IsHomeZentrale Then
            If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                Beobachtung.Zentrale = oZentrale
                Beobachtung.Ringserie = "k.A."
                Beobachtung.Ringnummer = oRingnummer
            Else
                ' With the option off, a foreign-centre row is dropped without any AddError entry.
                Return Nothing
            End If
        Else
            ' Ringnummer is a shared parser object; ParseRingnummer fills its Zentrale, Ringserie
            ' and Ringnummer, which are read just below, so the parse must come before those
            ' reads.
            If Not Ringnummer.ParseRingnummer(oRingnummer, oZentrale) Then
                AddError("Die Ringnummer für die Heimatzentrale konnte nicht ermittelt werden. Die Beobachtung wird übersprungen.", "OpenRingingScheme: " & oZentrale & ", Ringnummer: " & oRingnummer, True, "ID: " & DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr)
                Return Nothing
            Else
                Beobachtung.Zentrale = Ringnummer.Zentrale
                Beobachtung.Ringserie = Ringnummer.Ringserie
                Beobachtung.Ringnummer = Ringnummer.Ringnummer
            End If
        End If

        ' Every converted observation is flagged as printed, whatever the row holds.
        Beobachtung.Flag_Gedruckt = True

        'Bemerkungen
        '------------------------------------
        Name = ""
        ' Remarks go into the builder first; every later section adds a newline only if the
        ' builder already has text, so there is never a leading blank line.
        If oRow.Table.Columns.Contains("Remarks") Then Name = NZ(oRow("Remarks"), "").ToString.Trim
        If Name.Trim <> "" Then
            Bemerkung.Append(Name)
        End If

        'Art
        '------------------------------------
        ID = 0
        Name = ""
        If oRow.Table.Columns.Contains("EURING") Then Name = NZ(oRow("EURING"), "")
        If Name <> "" Then
            ' Get_ID_Art returns 0 when the EURING code has no mapping; a missing species is
            ' reported but, unlike a bad centre, does not skip the row.
            ID = Mapping_Euring.Get_ID_Art(Name)
            If ID <> 0 Then
                Beobachtung.ID_Art = ID
            Else
                AddError("Keine gültige Art vorhanden.", "EURING: " & Name, , "ID: " & DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr)
            End If
        Else
            AddError("Keine gültige Art vorhanden.", , , "ID: " & DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr)
        End If

        'Geschlecht
        '------------------------------------
        Name = ""
        If oRow.Table.Columns.Contains("SexCode") Then Name = NZ(oRow("SexCode"), "").ToString.Trim
        ' The IsNumber guard protects CInt; only codes 1 and 2 are mapped, so e.g. 0 or 9 leave
        ' ID_Geschlecht at its constructed value.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Name) Then
            Select Case CInt(Name)
                Case 2 ' weiblich
                    Beobachtung.ID_Geschlecht = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.weiblich
                Case 1 ' männlich
                    Beobachtung.ID_Geschlecht = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.Maennlich
            End Select
        End If

        'Ortsbezeichnung
        '---------------------------------
        Name = ""
        If oRow.Table.Columns.Contains("RecoveryPlace") Then Name = NZ(oRow("RecoveryPlace"), "").ToString.Trim
        ' RingingPlace is read after RecoveryPlace, so in a table with both the ringing place
        ' wins.
        If oRow.Table.Columns.Contains("RingingPlace") Then Name = NZ(oRow("RingingPlace"), "").ToString.Trim

        If Name.Trim <> "" Then
            Beobachtung.Ortsbezeichnung = Name
        End If

        'Koordinaten
        '-------------------------------------
        If NZ(oRow("Longitude"), 0).ToString.Contains(".") Then
            ' The decimal separator is taken from the text itself: a value containing "." is
            ' parsed with ".", else one containing "," with ",", e.g. "9,87" is handed to
            ' StringToDouble with ","; the Longitude and Latitude columns are read without a
            ' Contains check and must exist.
            vLon = clsGlobalFunctions.StringToDouble(CStr(NZ(oRow("Longitude"), 0)), ".")
        ElseIf NZ(oRow("Longitude"), 0).ToString.Contains(",") Then
            vLon = clsGlobalFunctions.StringToDouble(CStr(NZ(oRow("Longitude"), 0)), ",")
        Else
            vLon = clsGlobalFunctions.StringToDouble(CStr(NZ(oRow("Longitude"), 0)), "")
        End If

        If NZ(oRow("Latitude"), 0).ToString.Contains(".") Then
            vLat = clsGlobalFunctions.StringToDouble(CStr(NZ(oRow("Latitude"), 0)), ".")
        ElseIf NZ(oRow("Latitude"), 0).ToString.Contains(",") Then
            vLat = clsGlobalFunctions.StringToDouble(CStr(NZ(oRow("Latitude"), 0)), ",")
        Else
            vLat = clsGlobalFunctions.StringToDouble(CStr(NZ(oRow("Latitude"), 0)), "")
        End If

        ' Either coordinate being non-zero counts as present; a point at exactly 0/0 is treated as
        ' missing and reported below.
        If vLon <> 0 OrElse vLat <> 0 Then
            Dim GUID_Ort As String
            Dim R As Coordinate
            Dim vDistance As Double

            ' Snaps the point to the nearest known reference place, passing the observation's
            ' current GUID_Ort in as well.
            GUID_Ort = Functions.GetNearGUID_Ort(vLon, vLat, Beobachtung.GUID_Ort, False, False)

            Beobachtung.GUID_Ort = GUID_Ort
            R = Mapping_Euring.Get_Referenzort_Coordinate(GUID_Ort)
            ' The reference place's name fills Ortsbezeichnung only when the row supplied no place
            ' text.
            If Beobachtung.Ortsbezeichnung.Trim = "" Then Beobachtung.Ortsbezeichnung = Mapping_Euring.Get_Ortsbezeichnung(GUID_Ort)

            ' Distance runs from the reference place (R) to the row's own coordinate, so
            ' Vector_Meter and Vector_Grad store the offset from that place.
            vDistance = Application.NetObjects.GISFunctions.GetLengthFromWGS84(R.X, R.Y, vLon, vLat)
            ' The angle is only computed for a positive distance; a point lying exactly on the
            ' reference place keeps bearing 0.
            If vDistance > 0 Then
                AB = Application.NetObjects.GISFunctions.GetAngle(R.X, R.Y, vLon, vLat)
            End If

            Beobachtung.Vector_Meter = vDistance
            Beobachtung.Vector_Grad = AB

            Beobachtung.xWGS84 = vLon
            Beobachtung.yWGS84 = vLat

            ' Tolerance is set to exact whenever row coordinates exist, independent of the
            ' distance to the reference place.
            Beobachtung.ID_Toleranz = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz.Genau
        Else
            ' Missing coordinates are reported but the row is still converted, without place or
            ' vector.
            AddError("Keine gültige Koordinate vorhanden.", , , "ID: " & DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr)
        End If

        'Datum
        '-------------------------------------
        NStr1 = ""
        NStr2 = ""
        ' Dashes become dots before IsDate, e.g. "2021-05-03" is tested as "2021.05.03"; ringing
        ' date and time are read after the recovery ones and override them.
        If oRow.Table.Columns.Contains("RecoveryDate") Then NStr1 = NZ(oRow("RecoveryDate"), "").ToString.Trim.Replace("-", ".")
        If oRow.Table.Columns.Contains("RecoveryTime") Then NStr2 = NZ(oRow("RecoveryTime"), "").ToString.Trim
        If oRow.Table.Columns.Contains("RingingDate") Then NStr1 = NZ(oRow("RingingDate"), "").ToString.Trim.Replace("-", ".")
        If oRow.Table.Columns.Contains("RingingTime") Then NStr2 = NZ(oRow("RingingTime"), "").ToString.Trim

        ' An empty date column gives no error and leaves Datum unset; only non-empty text that
        ' fails IsDate is reported.
        If NStr1.Trim <> "" Then
            If IsDate(NStr1) AndAlso IsDate(NStr2) Then
                ' Date and time are formatted separately and joined, e.g. date 3 May 2021 with
                ' time "14:30" gives "03.05.2021 14:30"; if only the time fails IsDate, the next
                ' branch keeps the date alone.
                Beobachtung.Datum = CDate(CDate(NStr1).ToString("dd.MM.yyyy") & " " & CDate(NStr2).ToString("HH:mm"))
            ElseIf IsDate(NStr1) Then
                Beobachtung.Datum = CDate(NStr1)
            Else
                AddError("Keine gültige Datumsangabe vorhanden.", , , "ID: " & DirectCast(Beobachtung, clsBirdBaseBeobachtung).Beobachtung.ReferenzNr)
            End If
        End If

        'Beobachter
        '-------------------------------------
        oErsterErfasser = ""
        If oRow.Table.Columns.Contains("Finder") Then oErsterErfasser = NZ(oRow("Finder"), "")
        ' The observer always comes from the class-level GUID_Beobachter, not from the row; the
        ' Finder column only feeds the remarks and a user detail.
        Beobachtung.GUID_Beobachter = GUID_Beobachter

        If oErsterErfasser.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Finder: " & oErsterErfasser)
            Beobachtung.Beobachtung.Add_UserDetail("Finder", oErsterErfasser)
        End If

        'ColorRing
        '--------------------------------------
        Name = ""
        If oRow.Table.Columns.Contains("ColorRing") Then Name = NZ(oRow("ColorRing"), "")

        If Name.Trim <> "" Then
            ' Each key of the English colour map is replaced by its mapped value in turn; the text
            ' is lower-cased before every step, so matching ignores case, and a later key can also
            ' match text inserted by an earlier replacement, which makes the key order matter.
            For Each Col As String In Mapping_BirdBase.Mapping_Colors_English.Keys
                Name = Name.ToLower.Replace(Col.ToLower, Mapping_BirdBase.Mapping_Colors_English(Col))
            Next
            ' Spaces become hyphens and the result is upper-cased, e.g. a text "x y" that no key
            ' matches ends as "X-Y".
            Name = Name.Replace(" ", "-").Trim.ToUpper

            Beobachtung.Sonderkennzeichen = Name
            Beobachtung.ID_ArtSonderkennzeichen = 486 ' Fußring
            Beobachtung.ID_InhaltSonderkennzeichen = 499 ' farbig
        End If

        'ColorMark
        '--------------------------------------
        Name = ""
        If oRow.Table.Columns.Contains("ColorMark") Then Name = NZ(oRow("ColorMark"), "")
        If Name.Trim <> "" Then
            For Each Col As String In Mapping_BirdBase.Mapping_Colors_English.Keys
                Name = Name.ToLower.Replace(Col.ToLower, Mapping_BirdBase.Mapping_Colors_English(Col))
            Next
            Name = Name.Replace(" ", "-").Trim.ToUpper

            ' ColorMark is handled after ColorRing and writes the same three fields, so when both
            ' columns are filled the ColorMark value is what remains.
            Beobachtung.Sonderkennzeichen = Name
            Beobachtung.ID_ArtSonderkennzeichen = 486 ' Fußring
            Beobachtung.ID_InhaltSonderkennzeichen = 499 ' farbig
        End If

        'FormerRing
        '--------------------------------------
        Name = ""
        If oRow.Table.Columns.Contains("FormerRing") Then Name = NZ(oRow("FormerRing"), "")
        If Name.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            ' Former ring and former colour mark go only into the remarks, not into the user
            ' details.
            Bemerkung.Append("Vorheriger Ring: " & Name.Trim)
        End If

        'FormerCM
        '--------------------------------------
        Name = ""
        If oRow.Table.Columns.Contains("FormerCM") Then Name = NZ(oRow("FormerCM"), "")
        If Name.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Vorherige Farbmarkierung: " & Name.Trim)
        End If

        'Fangköder
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("CatchingLuresCode") Then NStr1 = NZ(oRow("CatchingLuresCode"), "")
        If oRow.Table.Columns.Contains("CatchingLures") Then NStr2 = NZ(oRow("CatchingLures"), "")

        If NStr1.Trim <> "" Then
            ' Lure codes 8 and 0 discard the lure text; any other non-empty code keeps it for the
            ' remarks.
            Select Case NStr1.Trim
                Case "8", "0"
                    NStr2 = ""
            End Select
        End If

        ' When ID_Fundtyp is 540, the lure text is left out of both the remarks and the user
        ' details.
        If NStr2.Trim <> "" AndAlso Not ID_Fundtyp = 540 Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Fangköder: " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Fangköder", NStr2.Trim)
        End If

        'Fangmethode
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("CatchingMethodsCode") Then NStr1 = NZ(oRow("CatchingMethodsCode"), "")
        If oRow.Table.Columns.Contains("CatchingMethods") Then NStr2 = NZ(oRow("CatchingMethods"), "")
        If NStr1.Trim <> "" Then
            Select Case NStr1.Trim.ToLower
                Case "0"
                    NStr2 = ""
                ' Codes 1 to 8 set a cause of finding and drop the text, code 0 only drops it, and
                ' any other code keeps the text for the remarks.
                Case "1", "2", "3", "4", "5", "6", "7", "8"
                    ' ID_Fundursache can still be overwritten by the finding-details and
                    ' circumstances sections below; the last section that sets it wins, e.g.
                    ' method code "3" with circumstances "62" ends as 352.
                    Beobachtung.ID_Fundursache = 328 ' Fang
                    NStr2 = ""
            End Select
        End If

        If NStr2.Trim <> "" AndAlso Not ID_Fundtyp = 540 Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Fangmethode: " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Fangmethode", NStr2.Trim)
        End If

        'Funddetails
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("FindingDetailsCode") Then NStr1 = NZ(oRow("FindingDetailsCode"), "")
        If oRow.Table.Columns.Contains("FindingDetails") Then NStr2 = NZ(oRow("FindingDetails"), "")
        If NStr1.Trim <> "" Then
            Select Case NStr1.Trim.ToLower
                Case "0"
                    NStr2 = ""
                ' Codes 1 to 7 set a cause of finding and drop the text; other codes keep it.
                Case "1", "2", "3", "4", "5", "6", "7"
                    Beobachtung.ID_Fundursache = 385 ' gestrandet
                    NStr2 = ""
            End Select
        End If

        If NStr2.Trim <> "" AndAlso Not ID_Fundtyp = 540 Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Funddetails: " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Funddetails", NStr2.Trim)
        End If

        'FindingDetailCode
        '-------------------------------------
        NStr1 = ""
        If oRow.Table.Columns.Contains("RecoveryChances") Then NStr1 = NZ(oRow("RecoveryChances"), "")
        ' Any non-empty value is appended as read, without trimming, and only when ID_Fundtyp is
        ' not 540.
        If NStr1.Trim <> "" AndAlso Not ID_Fundtyp = 540 Then
            Select Case NStr1.Trim.ToLower
                Case "".ToLower
                Case Else
                    If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
                    Bemerkung.Append("Recovery Chances: " & NStr1)
                    Beobachtung.Beobachtung.Add_UserDetail("Recovery Chances", NStr1)
            End Select
        End If

        'Circumstances
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("CircumstancesCode") Then NStr1 = NZ(oRow("CircumstancesCode"), "")
        If oRow.Table.Columns.Contains("Circumstances") Then NStr2 = NZ(oRow("Circumstances"), "")
        ' Codes are matched as text, so only 0, 2, 3, 6, 8 and 9 also accept a two-digit form with
        ' a leading zero; an unlisted code such as "1" or "15" leaves the cause unchanged and
        ' keeps the free text.
        If NStr1.Trim <> "" Then
            Select Case NStr1.Trim.ToLower
                ' Unlike most cases here, these codes and codes such as 10, 13, 16, 28 or 52 set a
                ' cause but keep the circumstances text for the remarks.
                Case "0", "00"
                    Beobachtung.ID_Fundursache = 320 'sterbend
                Case "2", "02"
                    Beobachtung.ID_Fundursache = 347 ' geschossen
                    NStr2 = ""
                Case "3", "03"
                    Beobachtung.ID_Fundursache = 349 ' krank
                    ' Code 3 also sets the find condition; the ConditionCode section below can
                    ' still overwrite ID_Fundzustand.
                    Beobachtung.ID_Fundzustand = 398 ' tot
                    NStr2 = ""
                Case "6", "06"
                    Beobachtung.ID_Fundursache = 362 ' verendet
                    NStr2 = ""
                Case "8", "08"
                    ' Code 8 sets only the condition and leaves any earlier cause of finding in
                    ' place.
                    Beobachtung.ID_Fundzustand = 399 ' lebend
                    NStr2 = ""
                Case "9", "09"
                    Beobachtung.ID_Fundursache = 341 ' im Brutkasten verendet
                    NStr2 = ""
                Case "10"
                    Beobachtung.ID_Fundursache = 324 ' überfahren
                Case "11"
                    Beobachtung.ID_Fundursache = 322 ' kollidiert
                    NStr2 = ""
                Case "12"
                    Beobachtung.ID_Fundursache = 325 ' Leitungstod
                    NStr2 = ""
                Case "13"
                    Beobachtung.ID_Fundursache = 324 ' überfahren
                Case "14"
                    Beobachtung.ID_Fundursache = 324 ' überfahren
                Case "16"
                    Beobachtung.ID_Fundursache = 335 ' umgekommen (Schifffahrt)
                Case "19"
                    Beobachtung.ID_Fundursache = 324 ' überfahren
                Case "21"
                    Beobachtung.ID_Fundursache = 340 ' Eierfang
                    NStr2 = ""
                Case "28"
                    Beobachtung.ID_Fundursache = 331 ' erkennbar überlebt und freigelassen
                Case "29"
                    Beobachtung.ID_Fundursache = 331 ' erkennbar überlebt und freigelassen
                    ' ID_VerifikationRing set here (also for 81 to 83) is overwritten with 511 if
                    ' VerificationRingCode is 1.
                    Beobachtung.ID_VerifikationRing = 510 ' geschätzt
                    NStr2 = ""
                Case "30"
                    Beobachtung.ID_Fundursache = 381 'geblendet
                    NStr2 = ""
                Case "31"
                    Beobachtung.ID_Fundursache = 346 'gekentert
                Case "32"
                    Beobachtung.ID_Fundursache = 346 'gekentert
                Case "33"
                    Beobachtung.ID_Fundursache = 346 'gekentert
                Case "34"
                    Beobachtung.ID_Fundursache = 342 ' geschossen erlegt
                    NStr2 = ""
                Case "35"
                    Beobachtung.ID_Fundursache = 370 ' verhungert
                    NStr2 = ""
                Case "37"
                    Beobachtung.ID_Fundursache = 380 ' verletzt
                Case "38"
                    Beobachtung.ID_Fundursache = 380 ' verletzt
                Case "40"
                    Beobachtung.ID_Fundursache = 366 ' gegen Fensterscheibe gestossen
                    NStr2 = ""
                Case "41"
                    Beobachtung.ID_Fundursache = 361 ' durch Katze erlegt
                    NStr2 = ""
                Case "42"
                    Beobachtung.ID_Fundursache = 367 ' Antropogene Einwirkung
                    NStr2 = ""
                Case "43"
                    Beobachtung.ID_Fundursache = 365 ' in menschlicher Obhut gestorben oder getötet (mit Einverst. d. Ring. z.B. Zoo usw)
                Case "44"
                    Beobachtung.ID_Fundursache = 369 ' aus medizinischen Gründen getötet (mit Einverständnis des Besitzers); beschlagnahmt
                    NStr2 = ""
                Case "45"
                    Beobachtung.ID_Fundursache = 365 ' in menschlicher Obhut gestorben oder getötet (mit Einverst. d. Ring. z.B. Zoo usw)
                Case "46"
                    Beobachtung.ID_Fundursache = 345 ' Hausvogel entwichen.
                    NStr2 = ""
                Case "50"
                    Beobachtung.ID_Fundursache = 365 ' in menschlicher Obhut gestorben oder getötet (mit Einverst. d. Ring. z.B. Zoo usw)
                Case "52"
                    Beobachtung.ID_Fundursache = 383 ' Straßentod
                Case "53"
                    Beobachtung.ID_Fundursache = 383 ' Straßentod
                Case "54"
                    Beobachtung.ID_Fundursache = 383 ' Straßentod
                Case "56"
                    Beobachtung.ID_Fundursache = 380 ' verletzt
                Case "57"
                    Beobachtung.ID_Fundursache = 380 ' verletzt
                Case "58"
                    Beobachtung.ID_Fundursache = 320 ' sterbend
                Case "60"
                    Beobachtung.ID_Fundursache = 356 ' geschlagen Tot
                Case "61"
                    Beobachtung.ID_Fundursache = 351 ' verheddert
                    NStr2 = ""
                Case "62"
                    Beobachtung.ID_Fundursache = 352 ' ertrunken
                    NStr2 = ""
                Case "63"
                    Beobachtung.ID_Fundursache = 356 ' geschlagen Tot
                Case "64"
                    Beobachtung.ID_Fundursache = 353 ' Erfroren
                Case "65"
                    Beobachtung.ID_Fundursache = 353 ' Erfroren
                Case "66"
                    Beobachtung.ID_Fundursache = 356 ' geschlagen Tot
                Case "67"
                    Beobachtung.ID_Fundursache = 394 ' Höhentod
                    NStr2 = ""
                Case "68"
                    Beobachtung.ID_Fundursache = 356 ' geschlagen Tot
                Case "69"
                    Beobachtung.ID_Fundursache = 356 ' geschlagen Tot
                Case "70"
                    Beobachtung.ID_Fundursache = 379 ' Vergiftet
                    NStr2 = ""
                Case "71"
                    Beobachtung.ID_Fundursache = 346 ' gekentert
                Case "72"
                    Beobachtung.ID_Fundursache = 346 ' gekentert
                Case "73"
                    Beobachtung.ID_Fundursache = 365 ' in menschlicher Obhut gestorben oder getötet (mit Einverst. d. Ring. z.B. Zoo usw)
                Case "74"
                    Beobachtung.ID_Fundursache = 375 ' Trauer
                    NStr2 = ""
                Case "75"
                    Beobachtung.ID_Fundursache = 372 ' Paarungsunfall
                    NStr2 = ""
                Case "77"
                    Beobachtung.ID_Fundursache = 376 ' Verendet im Sommer
                    NStr2 = ""
                Case "81"
                    Beobachtung.ID_Fundursache = 331 ' erkennbar überlebt und freigelassen
                    Beobachtung.ID_VerifikationRing = 510 ' geschätzt
                    NStr2 = ""
                Case "82"
                    Beobachtung.ID_Fundursache = 331 ' erkennbar überlebt und freigelassen
                    Beobachtung.ID_VerifikationRing = 510 ' geschätzt
                    NStr2 = ""
                Case "83"
                    Beobachtung.ID_Fundursache = 331 ' erkennbar überlebt und freigelassen
                    Beobachtung.ID_VerifikationRing = 510 ' geschätzt
                    NStr2 = ""
                Case "85"
                    Beobachtung.ID_Fundursache = 393 ' im Gebäude zerstörter Nest
                    NStr2 = ""
                Case "86"
                    Beobachtung.ID_Fundursache = 392 ' in der Freien zerstörter Nest
                    NStr2 = ""
                Case "91"
                    Beobachtung.ID_Fundursache = 386 ' umgekommen (Windhunde)
                    NStr2 = ""
                Case "99"
                    Beobachtung.ID_Fundursache = 320 ' sterbend
            End Select
        End If

        ' This text is added without the ID_Fundtyp 540 check used by the catching and finding
        ' sections.
        If NStr2.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Fundursache: " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Fundursache", NStr2.Trim)
        End If

        'ConditionCode
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("ConditionCode") Then NStr1 = NZ(oRow("ConditionCode"), "")
        If oRow.Table.Columns.Contains("Condition") Then NStr2 = NZ(oRow("Condition"), "")
        ' Only numeric codes are looked at; numeric codes 0 to 9 set a condition and drop the
        ' text, while any other number or a non-numeric code keeps the condition text.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NStr1.Trim) Then
            Select Case CInt(NStr1.Trim)
                Case 0
                    Beobachtung.ID_Fundzustand = 397 'Nur Klett vorhnaden
                    NStr2 = ""
                Case 1
                    Beobachtung.ID_Fundzustand = 398 ' Frischtod
                    NStr2 = ""
                Case 2
                    Beobachtung.ID_Fundzustand = 399 ' lebend
                    NStr2 = ""
                Case 3
                    Beobachtung.ID_Fundzustand = 400 ' trocken/fleischig
                    NStr2 = ""
                Case 4
                    Beobachtung.ID_Fundzustand = 401 ' skeletiert
                    NStr2 = ""
                Case 5
                    Beobachtung.ID_Fundzustand = 401 ' skeletiert
                    NStr2 = ""
                Case 6
                    Beobachtung.ID_Fundzustand = 405 ' weitgehend skeletiert
                    NStr2 = ""
                Case 7
                    Beobachtung.ID_Fundzustand = 402 ' Frischtod
                    NStr2 = ""
                Case 8
                    Beobachtung.ID_Fundzustand = 403 ' faulig
                    NStr2 = ""
                Case 9
                    Beobachtung.ID_Fundzustand = 406 ' Sand Todfral
                    NStr2 = ""
            End Select
        End If

        If NStr2.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Bedingungen (Condition): " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Bedingungen (Condition)", NStr2.Trim)
        End If

        'StatusCode
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("StatusCode") Then NStr1 = NZ(oRow("StatusCode"), "")
        If oRow.Table.Columns.Contains("Status") Then NStr2 = NZ(oRow("Status"), "")
        ' No numeric guard is needed since codes are compared as upper-cased text; an empty or
        ' unlisted code such as "L" keeps the status text and leaves ID_BStatus_2 unchanged.
        Select Case NStr1.Trim.ToUpper
            ' Codes 0 and U drop the status text without setting any status.
            Case "0", "U"
                NStr2 = ""
            Case "1"
                Beobachtung.ID_BStatus_2 = 445 'beringt
                NStr2 = ""
            Case "2"
                Beobachtung.ID_BStatus_2 = 446 'in Ring entdeckt (juvenilen Individuum) RA
                NStr2 = ""
            Case "3"
                Beobachtung.ID_BStatus_2 = 447 'in der Hand entdeckt RAR
                NStr2 = ""
            Case "4"
                Beobachtung.ID_BStatus_2 = 448 'unverändert freigelassen PRR
                NStr2 = ""
            Case "5"
                Beobachtung.ID_BStatus_2 = 449 'wiedergefangen, nicht ausgewertet PRC
                NStr2 = ""
            Case "6"
                Beobachtung.ID_BStatus_2 = 450 'wiedergefangen, nicht ausgewertet PRC
                NStr2 = ""
            Case "7"
                Beobachtung.ID_BStatus_2 = 451 'mit Binoculars gesehen
                NStr2 = ""
            Case "8"
                Beobachtung.ID_BStatus_2 = 452 'mit teleskop gesehen
                NStr2 = ""
            Case "9"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "A"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "B"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "C"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "D"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "E"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "F"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "G"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "H"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "J"
                Beobachtung.ID_BStatus_2 = 452
                NStr2 = ""
            Case "K"
                ' Status 455 is checked again after the age section, where it can be cleared for
                ' young birds.
                Beobachtung.ID_BStatus_2 = 455
                NStr2 = ""
            Case "N"
                Beobachtung.ID_BStatus_2 = 456 'Remote Ring reading
                NStr2 = ""
        End Select

        If NStr2.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Status: " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Status", NStr2.Trim)
        End If

        'VerificationRingCode
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("VerificationRingCode") Then NStr1 = NZ(oRow("VerificationRingCode"), "")
        If oRow.Table.Columns.Contains("VerificationRing") Then NStr2 = NZ(oRow("VerificationRing"), "")

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NStr1.Trim) Then
            ' Any numeric code drops the verification text, but only code 1 sets a value; a
            ' non-numeric or empty code keeps the text.
            Select Case CInt(NStr1.Trim)
                Case 1
                    Beobachtung.ID_VerifikationRing = 511 ' sicher
                    NStr2 = ""
                Case Else
                    NStr2 = ""
            End Select
        End If

        If NStr2.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Verification Ring: " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Verification Ring", NStr2.Trim)
        End If

        'Alter
        '--------------------------------------
        NStr1 = ""
        NStr2 = ""
        If oRow.Table.Columns.Contains("AgeCodeRecovery") Then NStr1 = NZ(oRow("AgeCodeRecovery"), "")
        If oRow.Table.Columns.Contains("AgeRecovery") Then NStr2 = NZ(oRow("AgeRecovery"), "")

        ' Ringing age columns are read after the recovery ones and override them when both exist.
        If oRow.Table.Columns.Contains("AgeCodeRinging") Then NStr1 = NZ(oRow("AgeCodeRinging"), "")
        If oRow.Table.Columns.Contains("AgeRinging") Then NStr2 = NZ(oRow("AgeRinging"), "")
        Select Case NStr1.Trim.ToUpper
            ' Code 0 sets no age and keeps the age text.
            Case "0"
            Case "1"
                Beobachtung.ID_Alter = 14 '1-jhr
                NStr2 = ""
            Case "2"
                Beobachtung.ID_Alter = 25 ' + 2-jhr
                NStr2 = ""
            Case "3"
                Beobachtung.ID_Alter = 18 ' 3-jhr
                NStr2 = ""
            Case "4"
                Beobachtung.ID_Alter = 26 ' + 4-jhr
                NStr2 = ""
            Case "5"
                Beobachtung.ID_Alter = 19 ' 5-9-jhr
                NStr2 = ""
            Case "6"
                Beobachtung.ID_Alter = 27 ' + 10-Jhr
                NStr2 = ""
            Case "7"
                Beobachtung.ID_Alter = 20 ' 10-15-jhr
                NStr2 = ""
            Case "8"
                Beobachtung.ID_Alter = 28 ' + 16-jhr
                NStr2 = ""
            Case "9"
                Beobachtung.ID_Alter = 21 ' >15-jhr
                NStr2 = ""
            Case "A"
                Beobachtung.ID_Alter = 29 ' Jung
                NStr2 = ""
            Case "B"
                Beobachtung.ID_Alter = 22 ' Altvogel
                NStr2 = ""
            ' Codes C to N all map to the same age but keep the age text in the remarks, unlike
            ' codes 1 to B.
            Case "C"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "D"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "E"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "F"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "G"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "H"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "J"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "K"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "L"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "M"
                Beobachtung.ID_Alter = 24 ' unbekannt
            Case "N"
                Beobachtung.ID_Alter = 24 ' unbekannt
        End Select

        If NStr2.Trim <> "" Then
            If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
            Bemerkung.Append("Alter: " & NStr2.Trim)
            Beobachtung.Beobachtung.Add_UserDetail("Alter", NStr2.Trim)
        End If

        'Fluegellaenge
        '--------------------------------------
        If oRow.Table.Columns.Contains("WingLength") Then
            Dim vStr As String
            Name = NZ(oRow("WingLength"), "")

            AZR = 0
            ' Only numeric text is parsed, always with "." as separator, and only a positive
            ' result is stored, so 0 or a negative value leaves the field unset.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Name.Trim) Then
                vStr = Name.Trim
                AZR = StringToDouble(vStr, ".")
                If AZR > 0 Then Beobachtung.Fluegellaenge = AZR
            End If
        End If

        'Gewicht
        '--------------------------------------
        If oRow.Table.Columns.Contains("Weight") Then
            Dim vStr As String
            Name = NZ(oRow("Weight"), "")

            AZR = 0
            ' Same parsing rule as wing length: numeric text, "." separator, stored only when
            ' positive.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Name.Trim) Then
                vStr = Name.Trim
                AZR = StringToDouble(vStr, ".")
                If AZR > 0 Then Beobachtung.Gewicht = AZR
            End If
        End If

        ' Must run after both the status and age sections: for an age ID from 13 to 18 inclusive
        ' (e.g. age code 1 gives 14, code 3 gives 18) with status 455, the status is cleared and
        ' "in Brutkolonie" is added to the remarks instead.
        If Beobachtung.ID_Alter < 13 OrElse
           Beobachtung.ID_Alter > 18 Then
        Else
            If Beobachtung.ID_BStatus_2 = 455 Then
                Beobachtung.ID_BStatus_2 = 0
                If Bemerkung.Length > 0 Then Bemerkung.Append(vbNewLine)
                Bemerkung.Append("in Brutkolonie")
            End If
        End If

        'Bemerkungen aktualisieren
        '-------------------------------------------
        Beobachtung.Bemerkung = Bemerkung.ToString

        If Ok OrElse Force Then
            Return Beobachtung
        Else
            Return Nothing
        End If
    End Function

End Class
