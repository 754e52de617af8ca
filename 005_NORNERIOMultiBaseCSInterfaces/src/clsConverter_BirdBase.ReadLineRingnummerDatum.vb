' Parses ring identity and observation date out of one fixed-width line of a bird-ringing import
' file, picking the column slices per file type from clsEnums.eTypeBirdBaseSDF.
' ReadLine_RingnummerEx is the shared core: it cuts out the centre code and the raw ring string,
' splits off a ring series known for that centre, and strips leading zeros. ReadLine_Ringnummer
' and ReadLine_Verloren both build on it. ReadLine_Ringnummer and ReadLine_Datum write into a
' caller-supplied clsBirdBaseBeobachtung, log field problems through AddError and return a success
' flag. Codes are translated by Mapping_Euring for EURING_2000_Plus lines and by the application's
' BirdBaseMapping for the other formats.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsConverter_BirdBase


#Region "Methods ' Functions !"

#Region "Einlesen der Daten : Beobachtung"
    ''' <summary>
    ''' Builds a clsBirdBaseRingnummer from the line or returns Nothing when no usable series/number
    ''' pair can be formed. Callers treat Nothing as "no ring on this line".
    ''' </summary>
    Private Function ReadLine_RingnummerEx(ByVal sLine As String, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF) As clsBirdBaseRingnummer
        Dim sZentrale As String = ""
        Dim sRingserie As String = ""
        Dim sRingNummer As String = ""
        Dim s As String = ""


        ' Every listed format takes the centre from the same slice (1, 3). A file type not listed
        ' here leaves sZentrale empty, so the home-centre fallback below applies to it.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sZentrale = clsGlobalFunctions.GetLineText(sLine, 1, 3)
        End Select

        ' A blank centre field means the ring belongs to the home centre. This value also decides
        ' which series table is searched and which branch of the home/foreign rule runs further
        ' down.
        If sZentrale.Trim = "" Then sZentrale = Application.NetObjects.BirdBaseZentralen.HomeZentrale

        ' The Greifswalder Oie formats use a shorter ring slice than the BeriHidd formats (8
        ' instead of 9). EURING reads from a different offset. Unlisted types leave the ring
        ' string empty, which ends in Nothing at the final check.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 4, 9)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 4, 9)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 4, 9)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 4, 9)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 4, 9)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 4, 8)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 4, 8)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                ' In EURING lines the ring field may use dots as filler. Dots and spaces are removed
                ' before the series lookup.
                sRingNummer = clsGlobalFunctions.GetLineText(sLine, 6, 10).Replace(".", "").Replace(" ", "")
        End Select

        Dim oRingnummer As clsBirdBaseRingnummer
        ' The series table is loaded for the resolved centre, so the same prefix can be a series
        ' for one centre and not for another.
        Dim dtRingserien As DataTable = GetDataTableRingserien(sZentrale)
        sRingserie = ""
        ' Tries prefixes from shortest to longest and keeps the first one that exists as a
        ' Ringserie. For "AB012345", where only "AB" is a series, the series becomes "AB" and the
        ' rest "012345". If both "A" and "AB" were series, "A" would win.
        For j = 1 To sRingNummer.Length
            s = sRingNummer.Substring(0, j)
            ' Single quotes are doubled so a quote inside the ring text cannot break the
            ' DataTable.Select filter expression.
            If dtRingserien.Select("Ringserie='" & s.Replace("'", "''") & "'").Length > 0 Then
                sRingserie = s
                sRingNummer = sRingNummer.Substring(sRingserie.Length)
                Exit For
            End If
        Next

        ' Leading zeros are dropped after the split, so "012345" becomes "12345". A rest made only
        ' of zeros becomes empty and is rejected below. If no prefix matched, the zeros are
        ' stripped from the whole ring string instead.
        Do While sRingNummer.StartsWith("0")
            sRingNummer = sRingNummer.Substring(1)
        Loop

        ' The home centre only accepts series that already exist in its table, so an unmatched
        ' prefix drops the ring. A foreign centre accepts it under the placeholder series "K.A.".
        If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sZentrale).IsHomeZentrale Then
            'By intension : Zentralen und Usingzentralen wurden im Ringimport importiert
            If sRingserie.Trim = "" Then Return Nothing
        Else
            'Ggf. müssen auch Zentralen und Usingzentralen importiert werden!
            If sRingserie.Trim = "" Then sRingserie = "K.A."

        End If

        ' This also catches a ring string that consisted only of a series prefix or only of zeros.
        If sRingNummer.Trim = "" Then Return Nothing
        ' The object gets the same Application context as this converter, and only its three
        ' identity fields are filled.
        oRingnummer = New clsBirdBaseRingnummer(Application)

        With oRingnummer
            .Zentrale = sZentrale
            .Ringserie = sRingserie
            .Ringnummer = sRingNummer
        End With


        Return oRingnummer
    End Function
    ''' <summary>
    ''' Copies the ring identity into oBeobachtung and optionally sets the ring verification ID.
    ''' Returns False, leaving oBeobachtung untouched, when ReadLine_RingnummerEx yields Nothing.
    ''' Once the ring is accepted, the result is True.
    ''' </summary>
    Private Function ReadLine_Ringnummer(ByVal sLine As String, ByRef oBeobachtung As clsBirdBaseBeobachtung, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        Dim sAngabe As String = ""
        Dim succeeded As Boolean = True
        Dim item As clsBirdBaseRingnummer = ReadLine_RingnummerEx(sLine, ID_FileType)
        If item Is Nothing Then Return False
        With oBeobachtung
            .Zentrale = item.Zentrale
            .Ringserie = item.Ringserie
            .Ringnummer = item.Ringnummer
        End With

        sAngabe = ""

        ' Only the two BeriHidd Wiederfunde layouts and EURING carry the verification flag, all at
        ' the one-character slice (16, 1). For the other formats sAngabe stays empty.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 16, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 16, 1)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 16, 1)
        End Select

        ' A blank flag leaves ID_VerifikationRing at whatever value oBeobachtung already holds.
        If sAngabe.Trim <> "" Then
            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    oBeobachtung.ID_VerifikationRing = Mapping_Euring.Get_ID_VerifikationRing(sAngabe)
                Case Else
                    oBeobachtung.ID_VerifikationRing = Application.NetObjects.BirdBaseMapping.Get_ID_VerifikationRing(sAngabe)
            End Select
        End If

        Return succeeded
    End Function
    ''' <summary>
    ''' Reads day, month and year (required), hour (optional), minute (EURING only) and, for
    ''' recovery formats, a date-precision code. It sets oBeobachtung.Datum only when all parts
    ''' parse and form a real date. Each failing part logs its own AddError, so one line can report
    ''' several problems.
    ''' </summary>
    Private Function ReadLine_Datum(ByVal sLine As String, ByRef oBeobachtung As clsBirdBaseBeobachtung, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        Dim succeeded As Boolean = True
        Dim nTag As Integer
        Dim nMonat As Integer
        Dim nJahr As Integer
        Dim sAngabe As String = ""


        '--- Tag -----------------------------------------
        sAngabe = ""

        ' Day, month and year sit next to each other in most layouts: (69, 2), (71, 2) and (73, 4)
        ' for BeriHidd_Wiederfunde. The Beringungen layouts instead keep the year far to the
        ' right, at 176 or 203.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 69, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 67, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 52, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 52, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 55, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 44, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 44, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 44, 2)
        End Select

        ' Hyphens are removed before the numeric check. After that, the string is assigned to an
        ' Integer through implicit conversion.
        sAngabe = sAngabe.Trim.Replace("-", "")
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sAngabe) Then
            AddError("Keine gültige Angabe für Tag vorhanden.", "Tag: " & sAngabe.Trim, False, "")
            ' Boolean And 0 always yields False, so once any part fails, succeeded stays False for
            ' the rest of the method.
            succeeded = succeeded And 0
        Else
            nTag = sAngabe
        End If

        '--- Monat -----------------------------------------
        sAngabe = ""


        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 71, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 69, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 54, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 54, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 57, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 46, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 46, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 46, 2)
        End Select

        sAngabe = sAngabe.Trim.Replace("-", "")
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sAngabe) Then
            AddError("Keine gültige Angabe für Monat vorhanden.", "Monat: " & sAngabe.Trim, False, "")
            succeeded = succeeded And 0
        Else
            nMonat = sAngabe
        End If

        '--- Jahr -----------------------------------------
        sAngabe = ""

        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 73, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 71, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 176, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 203, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 59, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 164, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 164, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 48, 4)
        End Select

        sAngabe = sAngabe.Trim.Replace("-", "")
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sAngabe) Then
            AddError("Keine gültige Angabe für Jahr vorhanden.", "Jahr: " & sAngabe.Trim, False, "")
            succeeded = succeeded And 0
        Else
            Select Case ID_FileType
                ' Greifswalder Oie lines store a two-digit year, which is placed into the 2000s:
                ' "07" becomes "2007".
                Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen, clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                    If sAngabe.Length < 4 Then
                        sAngabe = "20" & sAngabe
                    End If
            End Select

            nJahr = sAngabe
        End If

        '--- Stunde -----------------------------------------
        Dim nStunde As Integer = 0

        sAngabe = ""

        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 77, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 75, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 56, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 56, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 63, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 48, 2)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 48, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 53, 2)
        End Select

        sAngabe = sAngabe.Trim.Replace("-", "")
        If sAngabe.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sAngabe) Then
                AddError("Keine gültige Angabe für Stunde vorhanden.", "Stunde: " & sAngabe.Trim, True, "")
                succeeded = succeeded And 0
            Else
                nStunde = sAngabe
            End If
        End If


        '--- Minute -----------------------------------------
        Dim nMinute As Integer = 0
        sAngabe = ""

        ' Only EURING has a minute field. All other formats keep nMinute at 0, so their timestamps
        ' fall on the full hour.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 55, 2)
        End Select

        sAngabe = sAngabe.Trim.Replace("-", "")
        If sAngabe.Trim <> "" Then
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sAngabe) Then
                AddError("Keine gültige Angabe für Minute vorhanden.", "Minute: " & sAngabe.Trim, True, "")
                succeeded = succeeded And 0
            Else
                nMinute = sAngabe
            End If
        End If


        ' The date is only assembled when every part parsed. Otherwise the zero defaults of nTag,
        ' nMonat and nJahr would reach the Date constructor.
        If succeeded Then
            ' IsDate screens the combination before New Date, which throws on impossible values
            ' such as day 31 in month 4. Such a line is logged as an invalid date instead of
            ' raising an exception.
            If IsDate(nTag & "." & nMonat & "." & nJahr & " " & nStunde & ":" & nMinute) Then
                oBeobachtung.Datum = New Date(nJahr, nMonat, nTag, nStunde, nMinute, 0)
            Else
                AddError("Keine gültiges Datum vorhanden.", "Datum: " & nTag & "." & nMonat & "." & nJahr & " " & nStunde & ":" & nMinute & ")", False, "")
                succeeded = succeeded And 0
            End If


            '--- GenauigkeitDatum -----------------------------------------
            sAngabe = ""
            ' Only the recovery layouts and EURING carry a precision character. For Beringungen
            ' layouts sAngabe stays blank and ID_GenauigkeitDatum is left unchanged.
            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                    sAngabe = clsGlobalFunctions.GetLineText(sLine, 68, 1)
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                    sAngabe = clsGlobalFunctions.GetLineText(sLine, 66, 1)
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    sAngabe = clsGlobalFunctions.GetLineText(sLine, 54, 1)
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    sAngabe = clsGlobalFunctions.GetLineText(sLine, 52, 1)
            End Select

            ' Blank and "0" both mean that no precision was given, so no lookup is made.
            If sAngabe.Trim <> "" And sAngabe.Trim <> "0" Then
                Dim nGenauigkeitDatum As Integer
                Select Case ID_FileType
                    Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                        nGenauigkeitDatum = Mapping_Euring.Get_ID_Genauigkeit_Datum(sAngabe.Trim)
                    Case Else
                        nGenauigkeitDatum = Application.NetObjects.BirdBaseMapping.Get_ID_GenauigkeitDatum(sAngabe.Trim)
                End Select

                ' A mapping result of 0 is treated as an unknown code. Datum has already been
                ' written at this point, so oBeobachtung keeps the date even though the method
                ' returns False.
                If nGenauigkeitDatum = 0 Then
                    AddError("Keine gültige Angabe für Genauigkeit (Datum) vorhanden.", "Genauigkeit: " & sAngabe.Trim, True, "")
                    succeeded = succeeded And 0
                Else
                    oBeobachtung.ID_GenauigkeitDatum = nGenauigkeitDatum
                End If
            End If

        End If


        Return succeeded
    End Function

#Region "Einlesen der Daten : Beringung"
    ''' <summary>
    ''' Returns the ring of a line whose 4-character marker field holds "9999", and Nothing
    ''' otherwise. File types not listed below never match, because their marker stays empty.
    ''' </summary>
    Public Function ReadLine_Verloren(ByVal sLine As String, ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF) As clsBirdBaseRingnummer
        Dim sAngabe As String = ""

        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 48, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 48, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 40, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sAngabe = clsGlobalFunctions.GetLineText(sLine, 40, 4)
        End Select

        If sAngabe.Trim <> "9999" Then
            'Keine Ringnummer hier
            Return Nothing
        End If

        ' The ring is parsed with the same centre, series and zero rules as an observation line,
        ' so it can still come back as Nothing.
        Dim item As clsBirdBaseRingnummer = ReadLine_RingnummerEx(sLine, ID_FileType)
        Return item

    End Function
#End Region


#End Region
#End Region


End Class
