' Rewrites a ring-record SDF file in place, one fixed-width line at a time. DoUpdateFile first
' checks the path and the detected file type. It then moves the file to a .bak copy, reads its
' lines into _Lines and writes each line back to the original path after one of two line rewriters
' has handled it. Both rewriters read fields at fixed 1-based positions, derive code values
' through ordered rules in which a later match overrides an earlier one, and write the codes back
' with ReplaceInLine. Progress, ProgressMaster, lblStatus and _IsCanceled are shared with the rest
' of the control.
Imports NORNERIO.Standard.Components

Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Aktualisiert eine StandardZeile des BirdBase.SDFs mit Werten des Akassets und der Plausis
    ''' </summary>
    ''' <param name="sLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUpdateLine_Standard(ByVal sLine As String, ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseSDF) As String

        ' Field positions depend on the file type. Most text fields in BeriHidd_4_Beringungen sit
        ' 27 columns further right than in BeriHidd_Beringungen (location at 135 instead of 108).
        ' The coordinate and one-character code fields are at the same positions in both. The
        ' derived codes are written back into sLine, and each write reassigns sLine.
        Try
            Dim fullloc As String = ""
            Dim lowcoo As Integer = 0
            Dim upcoo As Integer = 0
            Dim prec As Integer = 0
            Dim loc As String = ""
            Dim ortszusatz As String = ""
            Dim bestandsabstammung As String = "0"
            Dim bestandsart As String = "0"
            Dim bestandstatus As String = "0"
            Dim kontrollart As String = "0"
            Dim akzfloc As String = ""
            Dim akzvnlocal As String = ""
            Dim akzvnort As String = ""
            Dim akzvnageWithout As String = ""
            Dim akzvnloc As String = ""
            Dim akzvnage As String = ""

            Dim sZusatz As String = ""

            sZusatz = ""
            ' fullloc is the 250-character block at 484 or 517. Any file type without a case here
            ' leaves it empty.
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 484, 250).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 517, 250).ToString

            End Select
            fullloc = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 27, 5).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 27, 5).ToString

                ' BeriHidd_Wiederfunde_DOS supplies only this coordinate, the precision and the
                ' two one-digit fields at 16 and 17. Every other field stays empty for that type.
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 45, 3).ToString

            End Select
            lowcoo = 0
            ' CInt runs only when IsNumber accepts the text. A blank or non-numeric field leaves
            ' lowcoo at 0, which later counts as no coordinate.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then lowcoo = CInt(sZusatz)

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 32, 5).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 32, 5).ToString

            End Select
            upcoo = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then upcoo = CInt(sZusatz)

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 37, 7).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 37, 7).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 48, 5).ToString

            End Select
            prec = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then prec = CInt(sZusatz)

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 108, 60).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 135, 60).ToString
            End Select
            ' loc is the 60-character location text. The substring rules below test it after
            ' trimming and lower-casing, so matches ignore case.
            loc = sZusatz

            sZusatz = ""
            ortszusatz = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 201, 9).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 228, 15).ToString
            End Select
            akzfloc = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 59, 1).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 59, 1).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 16, 1).ToString


            End Select
            ' akzvnlocal and akzvnort are declared as String, so assigning 0 or a CInt result
            ' stores digit text. The later tests such as > 0 and = 2 rely on VB converting that
            ' text back to a number.
            akzvnlocal = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then akzvnlocal = CInt(sZusatz)

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 60, 1).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 60, 1).ToString

                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 17, 1).ToString

            End Select
            akzvnort = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then akzvnort = CInt(sZusatz)

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 168, 3).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 195, 3).ToString
            End Select
            ' akzvnloc is 3 characters at 168 or 195. Any non-blank value later forces kontrollart
            ' to 5.
            akzvnloc = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 48, 1).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 48, 1).ToString
            End Select
            ' The four one-character codes at columns 48 to 51 start from their current values in
            ' the line. They act as defaults when no rule below fires, and the same columns are
            ' overwritten at the end.
            bestandsabstammung = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 49, 1).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 49, 1).ToString
            End Select
            bestandsart = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 50, 1).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 50, 1).ToString
            End Select
            bestandstatus = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 51, 1).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 51, 1).ToString
            End Select
            kontrollart = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 88, 2).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 115, 2).ToString
            End Select
            akzvnage = sZusatz

            sZusatz = ""
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 90, 2).ToString
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    sZusatz = clsGlobalFunctions.GetLineText(sLine, 117, 2).ToString
            End Select
            akzvnageWithout = sZusatz
            Select Case ID_ImportFileType
                ' The rules run only for the two Beringungen types, and their order matters
                ' because each later assignment overrides earlier ones.
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    If fullloc.Trim = "" And bestandsart.Trim = "" Then bestandsart = "0"

                    ' The prefix test works on the trimmed, upper-cased text, so "  n:..." also
                    ' sets status 7. A later "misch" in loc still turns it into 6.
                    If (fullloc.Trim.ToUpper.StartsWith("N:")) Or (fullloc.Trim.ToUpper.StartsWith("J:")) Then bestandstatus = "7"
                    If (fullloc.Trim.ToUpper.StartsWith("N:")) Then
                        ' Length classes step by 10 characters. A trimmed fullloc of 32 characters
                        ' gives bestandsart "3", and 95 characters gives "8". Lengths between the
                        ' listed values, such as 13 or 85, keep the value read from column 49.
                        Select Case fullloc.Trim.Length
                            Case 12
                                bestandsart = "1"
                            Case 22
                                bestandsart = "2"
                            Case 32
                                bestandsart = "3"
                            Case 42
                                bestandsart = "4"
                            Case 52
                                bestandsart = "5"
                            Case 62
                                bestandsart = "6"
                            Case 72
                                bestandsart = "7"
                            Case 82
                                bestandsart = "8"
                            Case Is > 90
                                bestandsart = "8"
                        End Select
                    End If

                    ' Last match wins. A line with a non-zero coordinate and loc "Pflegling Mauer"
                    ' gets 9, then 3 from "pfleg", then 8 from "mau", so "8" is written.
                    If lowcoo <> 0 Then bestandsabstammung = "9"
                    If prec <> 0 Then bestandsabstammung = "9"
                    If upcoo <> 0 Then bestandsabstammung = "9"
                    If loc.Trim.ToLower.Contains("PFLEG".ToLower) Then bestandsabstammung = "3"
                    If loc.Trim.ToLower.Contains("Fett".ToLower) Then bestandsabstammung = "9"
                    If loc.Trim.ToLower.Contains("Mau".ToLower) Then bestandsabstammung = "8"


                    If ortszusatz.Trim <> "" Then akzvnort = 5

                    ' Worked case: akzvnlocal 2 and akzvnort 1 give "3" and then "6". If akzvnloc
                    ' is also non-blank, the final value is "5".
                    If akzvnlocal > 0 Then kontrollart = "3"
                    'StatusCodes aus Artcodes. 3 --> 6 bestehend
                    If akzvnlocal = 2 And akzvnort = 1 Then kontrollart = "6"
                    If akzvnlocal = 2 And akzvnort = 5 Then kontrollart = "6"

                    'ArtCodes aus Stausodes. 4 --> 6 gefunden
                    If akzvnort = 7 Then kontrollart = "4"

                    If akzvnloc.Trim <> "" Then kontrollart = "5"

                    ' A ":top" marker clears both age fields. They are then written as whatever
                    ' SetLineText makes of an empty string.
                    If loc.Trim.ToLower.Contains(":TOP".ToLower) Then
                        akzvnage = ""
                        akzvnageWithout = ""
                    End If

                    If loc.Trim.ToLower.Contains("MISCH".ToLower) Then bestandstatus = "6"

                    ' The reset happens after kontrollart has been derived from these values.
                    ' kontrollart therefore keeps its result, while columns 59 and 60 are written
                    ' as spaces.
                    If akzfloc.Trim = "" And ortszusatz.Trim = "" Then
                        akzvnlocal = 0
                        akzvnort = 0
                    End If
            End Select

            ' This applies to every file type, including those that skipped the rules. A blank
            ' code field is always written as "0".
            If bestandsabstammung.Trim = "" Then bestandsabstammung = "0"
            If bestandsart.Trim = "" Then bestandsart = "0"
            If bestandstatus.Trim = "" Then bestandstatus = "0"
            If kontrollart.Trim = "" Then kontrollart = "0"

            ' For a type not listed, iCol stays 0, so ReplaceInLine calls Remove with -1. That
            ' throws, and ReplaceInLine's catch returns the line unchanged, so the column is not
            ' written.
            Dim iCol As Integer = 0

            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 48
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 48
            End Select
            ' ReplaceInLine overwrites exactly as many characters as sZusatz has. The line keeps
            ' its length only if SetLineText returns the one-character width requested here.
            sZusatz = clsGlobalFunctions.SetLineText(bestandsabstammung.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 0
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 49
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 49
            End Select
            sZusatz = clsGlobalFunctions.SetLineText(bestandsart.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 0
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 50
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 50
            End Select
            sZusatz = clsGlobalFunctions.SetLineText(bestandstatus.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 0
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 51
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 51
            End Select
            sZusatz = clsGlobalFunctions.SetLineText(kontrollart.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)


            iCol = 0
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 59
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 59
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    iCol = 16
            End Select

            ' A zero value is written as a single space, so the column is cleared rather than set
            ' to "0".
            sZusatz = " "
            If akzvnlocal > 0 Then
                sZusatz = clsGlobalFunctions.SetLineText(akzvnlocal.ToString, 1, False, " ")
            End If
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 0
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 60
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 60
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    iCol = 17
            End Select

            sZusatz = " "
            If akzvnort > 0 Then
                sZusatz = clsGlobalFunctions.SetLineText(akzvnort.ToString, 1, False, " ")
            End If
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 0
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 88
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 115
            End Select
            ' Ages go back to 88/90 or 115/117 with the arguments 2, True and "0", the same
            ' positions they were read from.
            sZusatz = clsGlobalFunctions.SetLineText(akzvnage.ToString, 2, True, "0")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 0
            Select Case ID_ImportFileType
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                    iCol = 90
                Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                    iCol = 117
            End Select
            sZusatz = clsGlobalFunctions.SetLineText(akzvnageWithout.ToString, 2, True, "0")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)


            Return sLine

        Catch ex As Exception
            ' sLine may already hold some replaced fields at this point, so a failure returns a
            ' partly updated line rather than the input.
            Return sLine
        End Try

    End Function

    ''' <summary>
    ''' Aktualisiert eine Melvador ZeileDes BirdBase.SDFs mit Werten des Akassets und der Plausis
    ''' </summary>
    ''' <param name="sLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUpdateLine_Melvador(ByVal sLine As String) As String

        ' Uses the BeriHidd_Beringungen positions for every field, with no type switch. The rules
        ' differ from the standard path: location markers can appear anywhere in loc, not only as
        ' a prefix.
        Try
            Dim lowcoo As Integer = 0
            Dim upcoo As Integer = 0
            Dim prec As Integer = 0
            Dim loc As String = ""
            Dim bestandsabstammung As String = "0"
            Dim bestandsart As String = "0"
            Dim bestandstatus As String = "0"
            Dim kontrollart As String = "0"
            Dim akzvnlocal As String = ""
            Dim akzvnort As String = ""
            Dim akzvnloc As String = ""
            Dim akzvnage As String = ""
            Dim akzvnageWithout As String = ""

            Dim sZusatz As String = ""

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 27, 5).ToString
            lowcoo = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then lowcoo = CInt(sZusatz)

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 32, 5).ToString
            upcoo = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then upcoo = CInt(sZusatz)

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 37, 7).ToString
            prec = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then prec = CInt(sZusatz)

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 108, 60).ToString
            loc = sZusatz

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 59, 1).ToString
            akzvnlocal = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then akzvnlocal = CInt(sZusatz)

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 60, 1).ToString
            akzvnort = 0
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sZusatz) Then akzvnort = CInt(sZusatz)

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 168, 3).ToString
            akzvnloc = sZusatz

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 48, 1).ToString
            bestandsabstammung = sZusatz

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 49, 1).ToString
            bestandsart = sZusatz

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 50, 1).ToString
            bestandstatus = sZusatz

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 51, 1).ToString
            kontrollart = sZusatz

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 88, 2).ToString
            akzvnage = sZusatz

            sZusatz = clsGlobalFunctions.GetLineText(sLine, 90, 2).ToString
            akzvnageWithout = sZusatz

            ' Unlike the standard path, this reset comes before the kontrollart rules. A blank loc
            ' therefore also stops akzvnlocal and akzvnort from influencing kontrollart.
            If loc.Trim = "" Then
                bestandsart = "0"
                akzvnlocal = 0
                akzvnort = 0
            End If

            If lowcoo <> 0 Then bestandsabstammung = "9"
            If prec <> 0 Then bestandsabstammung = "9"
            If upcoo <> 0 Then bestandsabstammung = "9"
            ' "k:" anywhere in loc gives kontrollart 3. The akzvnlocal, akzvnort and akzvnloc
            ' rules further down can still override it.
            If loc.Trim.ToLower.Contains("K:".ToLower) Then kontrollart = "3"

            ' Any of "n:", "p:", "e:" or "j:" anywhere in loc sets status 7. A later "misch"
            ' changes it to 6.
            If loc.Trim.ToLower.Contains("N:".ToLower) Then bestandstatus = "7"
            If loc.Trim.ToLower.Contains("P:".ToLower) Then bestandstatus = "7"
            If loc.Trim.ToLower.Contains("E:".ToLower) Then bestandstatus = "7"
            If loc.Trim.ToLower.Contains("J:".ToLower) Then bestandstatus = "7"

            ' "f:" gives 9, but "pfleg", "fett" and "mau" are tested afterwards and take
            ' precedence in that order.
            If loc.Trim.ToLower.Contains("F:".ToLower) Then bestandsabstammung = "9"

            If loc.Trim.ToLower.Contains("PFLEG".ToLower) Then bestandsabstammung = "3"
            If loc.Trim.ToLower.Contains("Fett".ToLower) Then bestandsabstammung = "9"

            If loc.Trim.ToLower.Contains("Mau".ToLower) Then bestandsabstammung = "8"

            If akzvnlocal > 0 Then kontrollart = "3"

            If akzvnlocal = 2 And akzvnort = 1 Then kontrollart = "6"
            If akzvnlocal = 2 And akzvnort = 5 Then kontrollart = "6"

            If akzvnort = 7 Then kontrollart = "4"

            If akzvnloc.Trim <> "" Then kontrollart = "5"

            If loc.Trim.ToLower.Contains(":TOP".ToLower) Then
                akzvnage = ""
                akzvnageWithout = ""
            End If
            ' ":o" clears the ages as well as ":top" does.
            If loc.Trim.ToLower.Contains(":O".ToLower) Then
                akzvnage = ""
                akzvnageWithout = ""
            End If


            If loc.Trim.ToLower.Contains("MISCH".ToLower) Then bestandstatus = "6"

            ' No blank-to-"0" step exists on this path. A blank code read from the line goes to
            ' SetLineText as it is.
            Dim iCol As Integer = 48
            sZusatz = clsGlobalFunctions.SetLineText(bestandsabstammung.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 49
            sZusatz = clsGlobalFunctions.SetLineText(bestandsart.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 50
            sZusatz = clsGlobalFunctions.SetLineText(bestandstatus.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 51
            sZusatz = clsGlobalFunctions.SetLineText(kontrollart.ToString, 1, False, " ")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 59
            sZusatz = " "
            If akzvnlocal > 0 Then
                sZusatz = clsGlobalFunctions.SetLineText(akzvnlocal.ToString, 1, False, " ")
            End If
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 60
            sZusatz = " "
            If akzvnort > 0 Then
                sZusatz = clsGlobalFunctions.SetLineText(akzvnort.ToString, 1, False, " ")
            End If
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 88
            sZusatz = clsGlobalFunctions.SetLineText(akzvnage.ToString, 2, True, "0")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            iCol = 90
            sZusatz = clsGlobalFunctions.SetLineText(akzvnageWithout.ToString, 2, True, "0")
            sLine = ReplaceInLine(sLine, iCol, sZusatz)

            Return sLine

        Catch ex As Exception
            ' As in the standard path, this returns sLine with whatever replacements were already
            ' made.
            Return sLine
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when every line of _Lines has been written without cancellation. It
    ''' returns False for a blank or missing path, an unsupported type, a failed read, or a cancel.
    ''' </summary>
    Public Function DoUpdateFile(ByVal Dateipfad As String) As Boolean

        Dim objWriter As IO.StreamWriter
        Dim ID_BeringerImportFile As clsEnums.eTypeBirdBaseSDF = Nothing
        Dim SicherungFile As String = ""
        Dim countAktulisiert As Integer = 0
        Dim goOn As Boolean = True

        If (Dateipfad.Trim = "") Then Return False
        If Not IO.File.Exists(Dateipfad) Then Return False

        ' Only the two Beringungen types pass. Any other type returns before the file is touched.
        ID_BeringerImportFile = GetSDFType(Dateipfad)
        Select Case ID_BeringerImportFile
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
            Case Else
                Return False
        End Select

        With Me.Progress
            .Value = 0
            .Refresh()
        End With

        lblStatus.Text = "Aktualisiere Datei: " & IO.Path.GetFileName(Dateipfad)
        lblStatus.Refresh()

        ' Lets the form process pending messages so the reset progress bar and status text are
        ' painted before the file work starts.
        System.Windows.Forms.Application.DoEvents()


        SicherungFile = Dateipfad & ".bak"
        ' File.Move throws if a file with the .bak name already exists, so a .bak file left by an
        ' earlier run is deleted first. From this point the original path is empty until the writer below
        ' creates it, so every early return leaves the data only in the .bak file.
        If IO.File.Exists(SicherungFile) Then IO.File.Delete(SicherungFile)
        IO.File.Move(Dateipfad, SicherungFile)
        If Not IO.File.Exists(SicherungFile) Then Return False

        ' Reads from the backup, because after the move the original path no longer exists.
        If Not DoReadLinesFile(SicherungFile, ID_BeringerImportFile) Then Return False

        ' append False creates the file anew at the original path, using the system default
        ' encoding.
        objWriter = New IO.StreamWriter(Dateipfad, False, System.Text.Encoding.Default)

        With Me.Progress
            ' One progress step per line, so Maximum equals the line count.
            .Maximum = _Lines.Count
            .Minimum = 0
            .Step = 1
            .Value = 0
            .Refresh()
        End With

        For Each zeile As String In _Lines

            ' Cancellation is checked before each line. The writer is still closed below, so the
            ' original path keeps only the lines processed so far, while the .bak file holds the
            ' complete data.
            If _IsCanceled Then
                goOn = False
                Exit For
            End If

            ' Files whose name starts with POS, ignoring case and leading blanks, use the Melvador
            ' rules. All others use the standard rules with the detected type.
            Select Case IO.Path.GetFileName(Dateipfad).Trim.ToUpper.StartsWith("POS")
                Case True
                    zeile = GetUpdateLine_Melvador(zeile)
                Case Else
                    zeile = GetUpdateLine_Standard(zeile, ID_BeringerImportFile)
            End Select

            objWriter.WriteLine(zeile)

            Me.Progress.PerformStep()
            ' ProgressMaster is stepped once per line as well, but its range is not set here.
            Me.ProgressMaster.PerformStep()

            ' Counting from 0, the first DoEvents runs before the 12th line. After the reset and
            ' the increment, it runs every 11 lines.
            If countAktulisiert > 10 Then
                System.Windows.Forms.Application.DoEvents()
                countAktulisiert = 0
            End If

            countAktulisiert += 1
        Next

        ' Closing flushes the buffered output, so the rewritten file is complete only after this
        ' point.
        If objWriter IsNot Nothing Then
            objWriter.Close()
            objWriter = Nothing
        End If

        Return goOn

    End Function

#Region "Tools"

    ''' <summary>
    ''' Overwrites characters starting at the 1-based Position. For example, "ABCDEF" with Position
    ''' 3 and "xy" becomes "ABEF" after Remove(2, 2) and then "ABxyEF" after Insert.
    ''' </summary>
    Private Function ReplaceInLine(ByVal sLine As String, ByVal Position As Integer, ByVal NewValue As String) As String

        Try
            Dim sTemp As String = ""
            sTemp = sLine.Remove(Position - 1, NewValue.Length)
            sTemp = sTemp.Insert(Position - 1, NewValue)
            Return sTemp

        Catch ex As Exception
            ' A Position below 1, or a line too short to hold the replaced span, makes Remove
            ' throw. The original line is then returned unchanged.
            Return sLine
        End Try

    End Function

#End Region

End Class
