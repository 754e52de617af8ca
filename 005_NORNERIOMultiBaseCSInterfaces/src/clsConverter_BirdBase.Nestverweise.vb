' Reads nest-reference ring numbers out of one fixed-width BirdBase import line and attaches them
' to an observation as references. ReadLine_Nestverweise takes one or two remark fields from
' offsets that depend on the file type. It scans each field for the N, E, J and P markers in three
' numbered variants and cuts the text after a marker up to the next semicolon. It expands that
' text with GetNestverweise and passes each entry to AddNestverweise. AddNestverweise tries the
' ring parser first and otherwise splits the text into centre, series and number itself before
' calling AddVerweis on the observation.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsConverter_BirdBase

    ''' <summary>
    ''' Callers get True from every path. Problems such as an oversized reference list are reported
    ''' only through AddError.
    ''' </summary>
    Private Function ReadLine_Nestverweise(ByVal sLine As String,
                                   ByRef oBeobachtung As clsBirdBaseBeobachtung,
                                   ByVal ID_FileType As clsEnums.eTypeBirdBaseSDF
                                   ) As Boolean
        'sLine: Zeile der Codedatei
        'oBeobachtung:  Objekt, dem eine neue Beobachtung hinzugefügt werden soll
        'ID_FileType: Typ des Importformats

        Const NestverweisFund As String = "N:"
        ' Markers are matched against an upper-cased copy of the remark, so a lower-case "e:" in
        ' the data is found as well.
        Const EigeneRingnummerFund As String = "E:"
        Const NestverweisBeringung As String = "J:"
        Const PullusVater As String = "P:"
        Const NestverweisFund2 As String = "N2:"
        Const EigeneRingnummerFund2 As String = "E2:"
        Const NestverweisBeringung2 As String = "J2:"
        Const PullusVater2 As String = "P2:"
        Const NestverweisFund3 As String = "N3:"
        Const EigeneRingnummerFund3 As String = "E3:"
        Const NestverweisBeringung3 As String = "J3:"
        Const PullusVater3 As String = "P3:"

        Dim sAnmerkung As String
        Dim sNestverweise As String
        Dim iPositionVon As Integer
        Dim iPositionBis As Integer

        Dim bResult As Boolean = True

        ' Collects up to two non-blank remark fields. Each field is searched on its own, so a
        ' marker present in both fields is processed twice.
        Dim lstNestverweise As New List(Of String)

        Dim sNV_Marker As String = ""

        sAnmerkung = ""

        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                ' The remark field sits at a different offset for each of the four file types,
                ' always 250 wide. Any other type leaves sAnmerkung empty, so nothing is added
                ' from this field.
                sAnmerkung = GetLineText(sLine, 447, 250)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sAnmerkung = GetLineText(sLine, 555, 250)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sAnmerkung = GetLineText(sLine, 484, 250)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sAnmerkung = GetLineText(sLine, 517, 250)
            Case Else
                'nichts
        End Select

        If sAnmerkung.Trim <> "" Then lstNestverweise.Add(sAnmerkung.Trim)

        sAnmerkung = ""

        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                ' Only the Beringungen format has this second, 60-wide field, which is searched
                ' the same way as the main remark.
                sAnmerkung = GetLineText(sLine, 108, 60)
            Case Else
                'nichts
        End Select

        If sAnmerkung.Trim <> "" Then lstNestverweise.Add(sAnmerkung.Trim)

        ' The loop variable is a local copy. The semicolon appended below changes only this copy,
        ' but it persists for the later markers checked on the same entry.
        For Each sAnmerkung In lstNestverweise

            ' Pass 1 uses the unsuffixed markers and passes 2 and 3 use the "2" and "3" variants.
            ' Within each pass the order is N, E, J, P.
            For Fundsuchvorgaengen As Integer = 1 To 3

                Select Case Fundsuchvorgaengen
                    Case 1 : sNV_Marker = NestverweisFund
                    Case 2 : sNV_Marker = NestverweisFund2
                    Case 3 : sNV_Marker = NestverweisFund3
                End Select

                'Nestverweis
                If sAnmerkung.ToUpper.Contains(sNV_Marker) Then
                    ' Only the first occurrence of the marker is used. The position found in the
                    ' upper-cased text is then used to cut the original text.
                    iPositionVon = sAnmerkung.ToUpper.IndexOf(sNV_Marker)

                    ' Appending a terminator guarantees that the IndexOf below finds a semicolon.
                    ' For example, "N: AB123" becomes "N: AB123;", so the cut can reach the end of
                    ' the field.
                    If Not sAnmerkung.EndsWith(";") Then sAnmerkung += ";"

                    iPositionBis = sAnmerkung.ToUpper.IndexOf(";", iPositionVon)

                    ' Text starts right after the marker and ends before
                    ' the first semicolon after it. For "N: AB123;" that is Substring(2, 6) =
                    ' " AB123".
                    sNestverweise = sAnmerkung.Substring(iPositionVon + sNV_Marker.Length, (iPositionBis - iPositionVon) - sNV_Marker.Length)
                    Dim lstNVs As List(Of String) = GetNestverweise(sNestverweise, oBeobachtung.Ringserie, oBeobachtung.Ringnummer)
                    ' A result with more than 100 entries is logged as invalid, and nothing is
                    ' attached for this marker, not even the observation's own ring.
                    If lstNVs.Count > 100 Then
                        AddError("Keine gültige Angabe für Nestverweise vorhanden.", "Nestverweise: " & sNestverweise.Trim, True, "")
                    Else
                        For Each NV As String In lstNVs
                            ' AddNestverweise returns True on every path, so bResult stays True
                            ' and every entry is added. The short-circuiting AndAlso here
                            ' therefore behaves like the And used for the other markers.
                            bResult = bResult AndAlso AddNestverweise(NV, BaseClasses.clsEnums.eVerweisTyp.Nestgeschwister, oBeobachtung)
                        Next

                        'Eigenen Ring als Verweis hinterlegen
                        AddNestverweise(oBeobachtung.Zentrale & " " & oBeobachtung.Ringserie & " " & oBeobachtung.Ringnummer, BaseClasses.clsEnums.eVerweisTyp.Nestgeschwister, oBeobachtung)
                    End If

                End If

                Select Case Fundsuchvorgaengen
                    Case 1 : sNV_Marker = EigeneRingnummerFund
                    Case 2 : sNV_Marker = EigeneRingnummerFund2
                    Case 3 : sNV_Marker = EigeneRingnummerFund3
                End Select

                'eigene Ringnummer
                If sAnmerkung.ToUpper.Contains(sNV_Marker) Then
                    iPositionVon = sAnmerkung.ToUpper.IndexOf(sNV_Marker)

                    If Not sAnmerkung.EndsWith(";") Then sAnmerkung += ";"

                    iPositionBis = sAnmerkung.ToUpper.IndexOf(";", iPositionVon)

                    sNestverweise = sAnmerkung.Substring(iPositionVon + sNV_Marker.Length, (iPositionBis - iPositionVon) - sNV_Marker.Length)
                    ' Same extraction as for N, but for the E marker. The reference types differ
                    ' as described below.
                    Dim lstNVs As List(Of String) = GetNestverweise(sNestverweise, oBeobachtung.Ringserie, oBeobachtung.Ringnummer)
                    If lstNVs.Count > 100 Then
                        AddError("Keine gültige Angabe für Nestverweise vorhanden.", "Nestverweise: " & sNestverweise.Trim, True, "")
                    Else
                        ' For E markers the listed rings are attached as
                        ' Jungvogel, but the observation's own ring is attached
                        ' as Nestgeschwister. J markers do the reverse. N markers use
                        ' Nestgeschwister and P markers use Jungvogel for both.
                        For Each NV As String In lstNVs
                            ' And evaluates both operands, so AddNestverweise runs for each entry
                            ' whatever bResult holds.
                            bResult = bResult And AddNestverweise(NV, BaseClasses.clsEnums.eVerweisTyp.Jungvogel, oBeobachtung)
                        Next

                        'Eigenen Ring als Verweis hinterlegen
                        AddNestverweise(oBeobachtung.Zentrale & " " & oBeobachtung.Ringserie & " " & oBeobachtung.Ringnummer, BaseClasses.clsEnums.eVerweisTyp.Nestgeschwister, oBeobachtung)
                    End If

                End If

                Select Case Fundsuchvorgaengen
                    Case 1 : sNV_Marker = NestverweisBeringung
                    Case 2 : sNV_Marker = NestverweisBeringung2
                    Case 3 : sNV_Marker = NestverweisBeringung3
                End Select

                'Nestverweis
                If sAnmerkung.ToUpper.Contains(sNV_Marker) Then
                    iPositionVon = sAnmerkung.ToUpper.IndexOf(sNV_Marker)

                    If Not sAnmerkung.EndsWith(";") Then sAnmerkung += ";"

                    iPositionBis = sAnmerkung.ToUpper.IndexOf(";", iPositionVon)

                    sNestverweise = sAnmerkung.Substring(iPositionVon + sNV_Marker.Length, (iPositionBis - iPositionVon) - sNV_Marker.Length)
                    ' J marker: the listed rings become Nestgeschwister, while the observation's
                    ' own ring is attached as Jungvogel.
                    Dim lstNVs As List(Of String) = GetNestverweise(sNestverweise, oBeobachtung.Ringserie, oBeobachtung.Ringnummer)
                    If lstNVs.Count > 100 Then
                        AddError("Keine gültige Angabe für Nestverweise vorhanden.", "Nestverweise: " & sNestverweise.Trim, True, "")
                    Else
                        For Each NV As String In lstNVs
                            bResult = bResult And AddNestverweise(NV, BaseClasses.clsEnums.eVerweisTyp.Nestgeschwister, oBeobachtung)
                        Next

                        'Eigenen Ring als Verweis hinterlegen
                        AddNestverweise(oBeobachtung.Zentrale & " " & oBeobachtung.Ringserie & " " & oBeobachtung.Ringnummer, BaseClasses.clsEnums.eVerweisTyp.Jungvogel, oBeobachtung)
                    End If

                End If

                Select Case Fundsuchvorgaengen
                    Case 1 : sNV_Marker = PullusVater
                    Case 2 : sNV_Marker = PullusVater2
                    Case 3 : sNV_Marker = PullusVater3
                End Select

                'Nestverweis
                If sAnmerkung.ToUpper.Contains(sNV_Marker) Then
                    iPositionVon = sAnmerkung.ToUpper.IndexOf(sNV_Marker)

                    If Not sAnmerkung.EndsWith(";") Then sAnmerkung += ";"

                    iPositionBis = sAnmerkung.ToUpper.IndexOf(";", iPositionVon)

                    sNestverweise = sAnmerkung.Substring(iPositionVon + sNV_Marker.Length, (iPositionBis - iPositionVon) - sNV_Marker.Length)
                    ' P marker: both the listed rings and the observation's own ring are attached
                    ' as Jungvogel.
                    Dim lstNVs As List(Of String) = GetNestverweise(sNestverweise, oBeobachtung.Ringserie, oBeobachtung.Ringnummer)
                    If lstNVs.Count > 100 Then
                        AddError("Keine gültige Angabe für Nestverweise vorhanden.", "Nestverweise: " & sNestverweise.Trim, True, "")
                    Else
                        For Each NV As String In lstNVs
                            bResult = bResult And AddNestverweise(NV, BaseClasses.clsEnums.eVerweisTyp.Jungvogel, oBeobachtung)
                        Next

                        'Eigenen Ring als Verweis hinterlegen
                        AddNestverweise(oBeobachtung.Zentrale & " " & oBeobachtung.Ringserie & " " & oBeobachtung.Ringnummer, BaseClasses.clsEnums.eVerweisTyp.Jungvogel, oBeobachtung)
                    End If

                End If

            Next

        Next

        Return True

    End Function

    ''' <summary>
    ''' Blank input is ignored and reported as success. Otherwise the partner ring comes from
    ''' ParseRingnummer, using the observation's centre as context, or from the manual split below
    ''' when parsing fails. Either way it is added to the observation.
    ''' </summary>
    Private Function AddNestverweise(ByVal sRingnummer As String, ByVal ID_VerweisTyp As BaseClasses.clsEnums.eVerweisTyp, ByRef oBeobachtung As clsBirdBaseBeobachtung) As Boolean

        Dim Ringnummer As String = ""
        Dim Ringserie As String = ""
        Dim Zentrale As String = ""

        Dim einzelesZeichen As String = ""
        Dim lstBestandteile() As String

        Dim oPartner As New clsBirdBaseRingnummer(Application)

        If sRingnummer.Trim = "" Then
            Return True
        Else
            If Not oPartner.ParseRingnummer(sRingnummer, oBeobachtung.Zentrale) Then

                ' The split uses single spaces only. "DEW AB 123" gives centre, series and number.
                ' "AB 123" gives series and number. A double space creates an empty part, so "DEW
                ' AB 123" has four parts, matches no branch, and leaves series and number empty.
                lstBestandteile = sRingnummer.Split(CChar(" "))
                If lstBestandteile.Length = 3 Then
                    Zentrale = lstBestandteile(0).Trim.ToUpper
                    Ringserie = lstBestandteile(1).Trim.ToUpper
                    Ringnummer = lstBestandteile(2).Trim.ToUpper

                ElseIf lstBestandteile.Length = 2 Then
                    Ringserie = lstBestandteile(0).Trim.ToUpper
                    Ringnummer = lstBestandteile(1).Trim.ToUpper

                ElseIf lstBestandteile.Length = 1 Then

                    ' With one part, leading characters that IsNumber rejects form the series and
                    ' the rest is the number. For "AB00123" that gives series "AB" and number
                    ' "00123". This branch neither trims nor upper-cases.
                    For i As Integer = 0 To sRingnummer.Length - 1
                        einzelesZeichen = sRingnummer.Substring(i, 1)
                        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(einzelesZeichen) Then
                            Ringserie &= einzelesZeichen
                        Else
                            Exit For
                        End If
                    Next

                    Ringnummer = sRingnummer.Substring(Ringserie.Length)
                End If

                ' Leading zeros are dropped, so "00123" becomes "123". A number of only zeros ends
                ' up empty.
                While Ringnummer.StartsWith("0")
                    Ringnummer = Ringnummer.Substring(1)
                End While

                ' A reference without its own centre inherits the observation's centre.
                If Zentrale.Trim = "" Then
                    Zentrale = oBeobachtung.Zentrale
                End If

                ' A fresh object replaces the one the failed parse may have partly filled.
                oPartner = New clsBirdBaseRingnummer(Application)

                ' Sonderfall: Ringnummer mit vorangestelltem "k.A." (keine Angabe zur Ringserie)
                If sRingnummer.Trim.ToLower.StartsWith("k.a.") Then
                    ' For "k.A. 123" the split first yields series "K.A." and number "123". Here
                    ' the series is reset to the mixed-case "k.A." and the number is taken from
                    ' after the prefix, while the centre keeps its earlier value.
                    Ringnummer = sRingnummer.Trim.Substring(4).Trim
                    Ringserie = "k.A."
                End If

                With oPartner
                    .Zentrale = Zentrale
                    .Ringserie = Ringserie
                    .Ringnummer = Ringnummer
                End With

            End If

            ' When ParseRingnummer succeeded, the parsed object is added unchanged and the manual
            ' split is skipped.
            oBeobachtung.AddVerweis(oPartner, ID_VerweisTyp, False)

            Return True
        End If

    End Function

End Class
